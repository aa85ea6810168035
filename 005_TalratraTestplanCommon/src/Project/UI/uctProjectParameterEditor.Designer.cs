namespace Talratra.Testplan.Common.Project.UI
{
    partial class uctProjectParameterEditor
    {
        /// <summary> 
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
			this.gridParameter = new DevExpress.XtraVerticalGrid.VGridControl();
			((System.ComponentModel.ISupportInitialize)(this.gridParameter)).BeginInit();
			this.SuspendLayout();
			// 
			// gridParameter
			// 
			this.gridParameter.Cursor = System.Windows.Forms.Cursors.Default;
			this.gridParameter.Dock = System.Windows.Forms.DockStyle.Fill;
			this.gridParameter.LayoutStyle = DevExpress.XtraVerticalGrid.LayoutViewStyle.SingleRecordView;
			this.gridParameter.Location = new System.Drawing.Point(0, 0);
			this.gridParameter.Name = "gridParameter";
			this.gridParameter.OptionsView.AutoScaleBands = true;
			this.gridParameter.Size = new System.Drawing.Size(488, 409);
			this.gridParameter.TabIndex = 1;
			// 
			// uctProjectParameterEditor
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Controls.Add(this.gridParameter);
			this.Name = "uctProjectParameterEditor";
			this.Size = new System.Drawing.Size(488, 409);
			((System.ComponentModel.ISupportInitialize)(this.gridParameter)).EndInit();
			this.ResumeLayout(false);

        }

        #endregion

        internal DevExpress.XtraVerticalGrid.VGridControl gridParameter;
    }
}
