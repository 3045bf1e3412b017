// Stands in for Telerik UI for WinForms: RadForm and the simple controls, each built on its System.Windows.Forms counterpart.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;

namespace Telerik.WinControls.UI
{
    // ThemeName, RootElement and GetChildAt only style (kept, not shown); BeginInit/EndInit are the designers' calls.

    public class RadForm : Form, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RadElement RootElement { get; } = new RadElement();
        public void BeginInit() { }
        public void EndInit() { }
        bool loading;
        /// <summary>Mono raises Load again when Load itself makes the form an MDI child (the handle is made anew); .NET raises it once.</summary>
        protected override void OnLoad(EventArgs e)
        {
            if (loading) return;
            loading = true;
            try { base.OnLoad(e); } finally { loading = false; }
        }
        bool disposeAfterDialog;
        readonly List<IntPtr> handles = new List<IntPtr>();
        protected override void OnHandleCreated(EventArgs e) { handles.Add(Handle); base.OnHandleCreated(e); }
        /// <summary>
        /// Under Mono a modal form disposed inside its own dialog leaves that dialog waiting on the destroyed window, the
        /// forms behind it disabled and the next message box unshown: end its dialog and hide it, as .NET does, and dispose
        /// it once ShowDialog returns. When Load makes the form an MDI child, Mono leaves one of its windows behind, whose
        /// paints throw "Cannot access a disposed object" once the form is gone: that window goes with the form.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && Modal)
            {
                if (DialogResult == DialogResult.None) DialogResult = DialogResult.Cancel;
                Hide();
                disposeAfterDialog = true;
                return;
            }
            if (disposing)
                foreach (IntPtr h in handles)
                    if (h != (IsHandleCreated ? Handle : IntPtr.Zero) && FromHandle(h) == this)
                    {
                        var left = new NativeWindow();
                        left.AssignHandle(h);
                        left.DestroyHandle();
                    }
            handles.Clear();
            base.Dispose(disposing);
        }
        /// <summary>A message still queued for the form once it is disposed (a mouse move as it closes under the pointer) is
        /// dropped, as .NET has no window left to take it; Mono hands it on, the read of Handle throws and the application exits.</summary>
        protected override void WndProc(ref Message m)
        {
            if (IsDisposed) return;
            base.WndProc(ref m);
        }
        /// <summary>
        /// Mono's DataGridView drops the selected rows on Delete without raising UserDeletingRow and UserDeletedRow, so the
        /// screens' handlers never ask or cancel. Delete on a grid of this form runs DeleteRows as its last KeyDown handler,
        /// after the screen's own, and it does what .NET's grid does.
        /// </summary>
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            if (keyData == Keys.Delete && FromHandle(msg.HWnd) is DataGridView grid && grid.FindForm() == this)
            {
                grid.KeyDown -= DeleteRows;
                grid.KeyDown += DeleteRows;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }
        void DeleteRows(object sender, KeyEventArgs e)
        {
            var grid = (DataGridView)sender;
            if (e.KeyData != Keys.Delete || e.Handled || !grid.AllowUserToDeleteRows) return;
            var rows = new DataGridViewRow[grid.SelectedRows.Count];
            grid.SelectedRows.CopyTo(rows, 0);
            foreach (var row in rows)
            {
                if (row.IsNewRow || row.Index < 0) continue;
                var deleting = new DataGridViewRowCancelEventArgs(row);
                Raise(grid, "OnUserDeletingRow", deleting);
                // a handler that reloads the grid (AccountingPayNotesForm) has already taken the row out
                if (row.Index < 0) continue;
                // Mono's grid removes the rows still selected once the KeyDown handlers are done
                row.Selected = false;
                if (deleting.Cancel) continue;
                if (grid.DataSource != null) grid.BindingContext[grid.DataSource, grid.DataMember].RemoveAt(row.Index); else grid.Rows.Remove(row);
                Raise(grid, "OnUserDeletedRow", new DataGridViewRowEventArgs(row));
            }
        }
        static void Raise<T>(DataGridView grid, string name, T e) =>
            ((Action<T>)Delegate.CreateDelegate(typeof(Action<T>), grid, typeof(DataGridView).GetMethod(name, System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance)))(e);
        public new DialogResult ShowDialog() => ShowDialog(null);
        public new DialogResult ShowDialog(IWin32Window owner)
        {
            DialogResult result = base.ShowDialog(owner);
            if (disposeAfterDialog) { disposeAfterDialog = false; Dispose(); }
            return result;
        }
    }

    public class RadLabel : Label, ISupportInitialize
    {
        public RadLabel() { AutoSize = true; }
        public ContentAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
        public bool TextWrap { get; set; } = true;
        public string ThemeName { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RadTextBoxBase : TextBox, ISupportInitialize
    {
        Label hint;
        /// <summary>A grey hint shown inside the box while it is empty and not focused.</summary>
        public string EmbeddedLabelText
        {
            get => hint?.Text ?? "";
            set
            {
                if (hint == null)
                {
                    hint = new Label { Name = "EmbeddedLabel", ForeColor = Color.Gray, AutoSize = true, Location = new Point(1, 1), Cursor = Cursors.IBeam };
                    hint.Click += (s, e) => Focus();
                    Controls.Add(hint);
                }
                hint.Text = value;
                UpdateHint();
            }
        }
        void UpdateHint() { if (hint != null) hint.Visible = TextLength == 0 && !Focused; }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); UpdateHint(); }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); UpdateHint(); }
        protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); UpdateHint(); }
        public string ThemeName { get; set; }
        public RadElement RootElement { get; } = new RadElement();
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RadTextBox : RadTextBoxBase { }

    public class RadButton : Button, ISupportInitialize
    {
        public ContentAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
        public ContentAlignment ImageAlignment { get => ImageAlign; set => ImageAlign = value; }
        public string ThemeName { get; set; }
        readonly Primitives.FillPrimitive fill = new Primitives.FillPrimitive();
        /// <summary>Child 0 is the button's background fill.</summary>
        public RadElement GetChildAt(int index) => fill;
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class StateChangedEventArgs : EventArgs
    {
        public StateChangedEventArgs(ToggleState toggleState) { ToggleState = toggleState; }
        public ToggleState ToggleState { get; }
    }
    public delegate void StateChangedEventHandler(object sender, StateChangedEventArgs args);

    public class RadCheckBox : CheckBox, ISupportInitialize
    {
        public event StateChangedEventHandler ToggleStateChanged;
        public ToggleState ToggleState
        {
            get => CheckState == CheckState.Checked ? ToggleState.On : CheckState == CheckState.Indeterminate ? ToggleState.Indeterminate : ToggleState.Off;
            set => CheckState = value == ToggleState.On ? CheckState.Checked : value == ToggleState.Indeterminate ? CheckState.Indeterminate : CheckState.Unchecked;
        }
        public bool IsChecked { get => Checked; set => Checked = value; }
        public ContentAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
        ToggleState raised;
        // Mono raises only CheckedChanged when Checked is set; both paths end here, once per change.
        protected override void OnCheckedChanged(EventArgs e) { base.OnCheckedChanged(e); OnCheckStateChanged(e); }
        protected override void OnCheckStateChanged(EventArgs e)
        {
            if (ToggleState == raised) return;
            raised = ToggleState;
            base.OnCheckStateChanged(e);
            ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(ToggleState));
        }
        public string ThemeName { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RadRadioButton : RadioButton, ISupportInitialize
    {
        public event StateChangedEventHandler ToggleStateChanged;
        public event EventHandler CheckStateChanged;
        public ToggleState ToggleState { get => Checked ? ToggleState.On : ToggleState.Off; set => Checked = value == ToggleState.On; }
        public CheckState CheckState { get => Checked ? CheckState.Checked : CheckState.Unchecked; set => Checked = value != CheckState.Unchecked; }
        public bool IsChecked { get => Checked; set => Checked = value; }
        public ContentAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
        protected override void OnCheckedChanged(EventArgs e)
        {
            base.OnCheckedChanged(e);
            ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(ToggleState));
            CheckStateChanged?.Invoke(this, EventArgs.Empty);
        }
        public string ThemeName { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RadProgressBar : ProgressBar, ISupportInitialize
    {
        public int Value1 { get => Value; set => Value = value; }
        public int StepWidth { get; set; }
        public int SeparatorWidth { get; set; }
        public Color SeparatorColor1 { get; set; }
        public bool ShowProgressIndicators { get; set; }
        public bool IntegralDash { get; set; }
        public ContentAlignment TextAlignment { get; set; }
        public string ThemeName { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class WaitingBarIndicatorElement : RadElement { }

    /// <summary>A busy bar: moves once StartWaiting is called.</summary>
    public class RadWaitingBar : ProgressBar, ISupportInitialize
    {
        public List<WaitingBarIndicatorElement> WaitingIndicators { get; } = new List<WaitingBarIndicatorElement>();
        public void StartWaiting() { Style = ProgressBarStyle.Marquee; MarqueeAnimationSpeed = 30; }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
