namespace MerchantBLLWinForm
{
    partial class ListadoDevoluciones
    {
        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.Name = "ListadoDevoluciones";
            this.Text = "Listado Devoluciones";
            this.ResumeLayout(false);
        }
    }
}
