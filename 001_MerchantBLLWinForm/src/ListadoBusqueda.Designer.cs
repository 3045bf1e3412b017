namespace MerchantBLLWinForm
{
    partial class ListadoBusqueda
    {
        private System.ComponentModel.IContainer components = null;
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.Label1 = new Telerik.WinControls.UI.RadLabel();
            this.txtBuscar = new Telerik.WinControls.UI.RadTextBox();
            this.Label2 = new Telerik.WinControls.UI.RadLabel();
            this.dtpDesde = new System.Windows.Forms.DateTimePicker();
            this.Label3 = new Telerik.WinControls.UI.RadLabel();
            this.dtpHasta = new System.Windows.Forms.DateTimePicker();
            this.cmdBuscar = new Telerik.WinControls.UI.RadButton();
            this.cmdExportar = new Telerik.WinControls.UI.RadButton();
            this.grid = new System.Windows.Forms.DataGridView();
            this.GroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.Label1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBuscar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Label2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Label3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdBuscar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdExportar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // GroupBox1
            // 
            this.GroupBox1.Controls.Add(this.Label1);
            this.GroupBox1.Controls.Add(this.txtBuscar);
            this.GroupBox1.Controls.Add(this.Label2);
            this.GroupBox1.Controls.Add(this.dtpDesde);
            this.GroupBox1.Controls.Add(this.Label3);
            this.GroupBox1.Controls.Add(this.dtpHasta);
            this.GroupBox1.Controls.Add(this.cmdBuscar);
            this.GroupBox1.Controls.Add(this.cmdExportar);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top;
            this.GroupBox1.Size = new System.Drawing.Size(957, 70);
            this.GroupBox1.Text = "Busqueda";
            // 
            // Label1
            // 
            this.Label1.Name = "Label1";
            this.Label1.Location = new System.Drawing.Point(10, 28);
            this.Label1.Text = "Buscar:";
            // 
            // txtBuscar
            // 
            this.txtBuscar.Name = "txtBuscar";
            this.txtBuscar.Location = new System.Drawing.Point(60, 25);
            this.txtBuscar.Size = new System.Drawing.Size(160, 24);
            this.txtBuscar.ThemeName = "Fluent";
            // 
            // Label2
            // 
            this.Label2.Name = "Label2";
            this.Label2.Location = new System.Drawing.Point(230, 28);
            this.Label2.Text = "Desde:";
            // 
            // dtpDesde
            // 
            this.dtpDesde.Name = "dtpDesde";
            this.dtpDesde.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dtpDesde.Location = new System.Drawing.Point(275, 25);
            this.dtpDesde.Size = new System.Drawing.Size(100, 20);
            // 
            // Label3
            // 
            this.Label3.Name = "Label3";
            this.Label3.Location = new System.Drawing.Point(385, 28);
            this.Label3.Text = "Hasta:";
            // 
            // dtpHasta
            // 
            this.dtpHasta.Name = "dtpHasta";
            this.dtpHasta.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dtpHasta.Location = new System.Drawing.Point(430, 25);
            this.dtpHasta.Size = new System.Drawing.Size(100, 20);
            // 
            // cmdBuscar
            // 
            this.cmdBuscar.Name = "cmdBuscar";
            this.cmdBuscar.Location = new System.Drawing.Point(545, 23);
            this.cmdBuscar.Size = new System.Drawing.Size(90, 24);
            this.cmdBuscar.Text = "Buscar";
            this.cmdBuscar.ThemeName = "Fluent";
            // 
            // cmdExportar
            // 
            this.cmdExportar.Name = "cmdExportar";
            this.cmdExportar.Location = new System.Drawing.Point(645, 23);
            this.cmdExportar.Size = new System.Drawing.Size(90, 24);
            this.cmdExportar.Text = "Exportar";
            this.cmdExportar.ThemeName = "Fluent";
            // 
            // grid
            // 
            this.grid.Name = "grid";
            this.grid.AllowUserToAddRows = false;
            this.grid.AllowUserToDeleteRows = false;
            this.grid.ReadOnly = true;
            this.grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.grid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cmdBuscar.Click += new System.EventHandler(this.cmdBuscar_Click);
            this.cmdExportar.Click += new System.EventHandler(this.cmdExportar_Click);
            // 
            // ListadoBusqueda
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(957, 542);
            this.Controls.Add(this.grid);
            this.Controls.Add(this.GroupBox1);
            this.Name = "ListadoBusqueda";
            this.Text = "Listado";
            this.ThemeName = "Fluent";
            this.Load += new System.EventHandler(this.ListadoBusqueda_Load);
            this.GroupBox1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.Label1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBuscar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Label2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Label3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdBuscar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdExportar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        protected System.Windows.Forms.GroupBox GroupBox1;
        protected Telerik.WinControls.UI.RadLabel Label1;
        protected Telerik.WinControls.UI.RadTextBox txtBuscar;
        protected Telerik.WinControls.UI.RadLabel Label2;
        protected System.Windows.Forms.DateTimePicker dtpDesde;
        protected Telerik.WinControls.UI.RadLabel Label3;
        protected System.Windows.Forms.DateTimePicker dtpHasta;
        protected Telerik.WinControls.UI.RadButton cmdBuscar;
        protected Telerik.WinControls.UI.RadButton cmdExportar;
        protected System.Windows.Forms.DataGridView grid;
    }
}
