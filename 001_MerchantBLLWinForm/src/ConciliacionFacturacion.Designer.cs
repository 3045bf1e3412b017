namespace MerchantBLLWinForm
{
    partial class ConciliacionFacturacion
    {
        private void InitializeComponent()
        {
            this.chkDiferencias = new Telerik.WinControls.UI.RadCheckBox();
            ((System.ComponentModel.ISupportInitialize)(this.chkDiferencias)).BeginInit();
            this.SuspendLayout();
            // 
            // chkDiferencias
            // 
            this.chkDiferencias.Name = "chkDiferencias";
            this.chkDiferencias.Location = new System.Drawing.Point(750, 27);
            this.chkDiferencias.Size = new System.Drawing.Size(130, 18);
            this.chkDiferencias.Text = "Solo diferencias";
            this.GroupBox1.Controls.Add(this.chkDiferencias);
            // 
            // ConciliacionFacturacion
            // 
            this.Name = "ConciliacionFacturacion";
            this.Text = "Conciliación Facturación";
            this.Load += new System.EventHandler(this.ConciliacionFacturacion_Load);
            ((System.ComponentModel.ISupportInitialize)(this.chkDiferencias)).EndInit();
            this.ResumeLayout(false);
        }

        private Telerik.WinControls.UI.RadCheckBox chkDiferencias;
    }
}
