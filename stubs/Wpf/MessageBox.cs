// Stands in for WPF's System.Windows.MessageBox (PresentationFramework, not on Mono): the members
// WarehouseEmbarqueDetalle.vb uses, shown as a WinForms MessageBox. The enum values are WPF's,
// which equal the WinForms ones, so they convert by number.
namespace System.Windows
{
    public enum MessageBoxButton { OK = 0, OKCancel = 1, YesNoCancel = 3, YesNo = 4 }
    public enum MessageBoxImage { None = 0, Error = 16, Information = 64 }
    public enum MessageBoxResult { None = 0, OK = 1, Cancel = 2, Yes = 6, No = 7 }

    public static class MessageBox
    {
        public static MessageBoxResult Show(string messageBoxText, string caption, MessageBoxButton button, MessageBoxImage icon = MessageBoxImage.None)
            => (MessageBoxResult)(int)System.Windows.Forms.MessageBox.Show(messageBoxText, caption,
                (System.Windows.Forms.MessageBoxButtons)(int)button, (System.Windows.Forms.MessageBoxIcon)(int)icon);
    }
}
