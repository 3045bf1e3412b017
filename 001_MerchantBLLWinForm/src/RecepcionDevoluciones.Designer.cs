namespace MerchantBLLWinForm
{
    partial class RecepcionDevoluciones
    {
        private void InitializeComponent()
        {
            this.gridDetalle = new System.Windows.Forms.DataGridView();
            ((System.ComponentModel.ISupportInitialize)(this.gridDetalle)).BeginInit();
            this.SuspendLayout();
            // 
            // gridDetalle
            // 
            this.gridDetalle.Name = "gridDetalle";
            this.gridDetalle.AllowUserToAddRows = false;
            this.gridDetalle.AllowUserToDeleteRows = false;
            this.gridDetalle.ReadOnly = true;
            this.gridDetalle.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.gridDetalle.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.gridDetalle.Size = new System.Drawing.Size(957, 220);
            this.grid.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.grid_CellDoubleClick);
            // 
            // RecepcionDevoluciones
            // 
            this.Controls.Add(this.gridDetalle);
            this.Name = "RecepcionDevoluciones";
            this.Text = "Listado Recepcion Paquetes";
            ((System.ComponentModel.ISupportInitialize)(this.gridDetalle)).EndInit();
            this.ResumeLayout(false);
        }

        private System.Windows.Forms.DataGridView gridDetalle;
    }
}
