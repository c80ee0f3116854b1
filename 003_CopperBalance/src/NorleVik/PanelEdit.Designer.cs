using GCPlugin;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace CopperBalance.NorleVik
{
    partial class PanelEdit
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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(PanelEdit));
            this.dataGridView1 = new System.Windows.Forms.DataGridView();
            this.cActive = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.cName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cWidth = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cHeight = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cBorderX = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cBorderY = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cUnit = new System.Windows.Forms.DataGridViewComboBoxColumn();
            this.cCost = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.cComments = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.panel1 = new System.Windows.Forms.Panel();
            this.btCancel = new System.Windows.Forms.Button();
            this.btSave = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
            this.panel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // dataGridView1
            // 
            resources.ApplyResources(this.dataGridView1, "dataGridView1");
            this.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dataGridView1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.cActive,
            this.cName,
            this.cWidth,
            this.cHeight,
            this.cBorderX,
            this.cBorderY,
            this.cUnit,
            this.cCost,
            this.cComments});
            this.dataGridView1.Name = "dataGridView1";
            this.dataGridView1.CellValidating += new System.Windows.Forms.DataGridViewCellValidatingEventHandler(this.dataGridView1_CellValidating);
            this.dataGridView1.DefaultValuesNeeded += new System.Windows.Forms.DataGridViewRowEventHandler(this.dataGridView1_DefaultValuesNeeded);
            this.dataGridView1.EditingControlShowing += new System.Windows.Forms.DataGridViewEditingControlShowingEventHandler(this.dataGridView1_EditingControlShowing);
            // 
            // cActive
            // 
            resources.ApplyResources(this.cActive, "cActive");
            this.cActive.Name = "cActive";
            // 
            // cName
            // 
            resources.ApplyResources(this.cName, "cName");
            this.cName.Name = "cName";
            // 
            // cWidth
            // 
            resources.ApplyResources(this.cWidth, "cWidth");
            this.cWidth.Name = "cWidth";
            // 
            // cHeight
            // 
            resources.ApplyResources(this.cHeight, "cHeight");
            this.cHeight.Name = "cHeight";
            // 
            // cBorderX
            // 
            resources.ApplyResources(this.cBorderX, "cBorderX");
            this.cBorderX.Name = "cBorderX";
            // 
            // cBorderY
            // 
            resources.ApplyResources(this.cBorderY, "cBorderY");
            this.cBorderY.Name = "cBorderY";
            // 
            // cUnit
            // 
            this.cUnit.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox;
            resources.ApplyResources(this.cUnit, "cUnit");
            this.cUnit.Items.AddRange(new object[] {
            "inches",
            "mm",
            "mil",
            "microns"});
            this.cUnit.Name = "cUnit";
            // 
            // cCost
            // 
            resources.ApplyResources(this.cCost, "cCost");
            this.cCost.Name = "cCost";
            // 
            // cComments
            // 
            resources.ApplyResources(this.cComments, "cComments");
            this.cComments.Name = "cComments";
            // 
            // panel1
            // 
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Controls.Add(this.btCancel);
            this.panel1.Controls.Add(this.btSave);
            this.panel1.Name = "panel1";
            // 
            // btCancel
            // 
            resources.ApplyResources(this.btCancel, "btCancel");
            this.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btCancel.Name = "btCancel";
            this.btCancel.UseVisualStyleBackColor = true;
            // 
            // btSave
            // 
            resources.ApplyResources(this.btSave, "btSave");
            this.btSave.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btSave.Name = "btSave";
            this.btSave.UseVisualStyleBackColor = true;
            this.btSave.Click += new System.EventHandler(this.btSave_Click);
            // 
            // PanelEdit
            // 
            this.AcceptButton = this.btSave;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.btCancel;
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.dataGridView1);
            this.Name = "PanelEdit";
            this.Load += new System.EventHandler(this.PanelEdit_Load);
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).EndInit();
            this.panel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private DataGridView dataGridView1;
        private Panel panel1;
        private Button btCancel;
        private Button btSave;
        private DataGridViewCheckBoxColumn cActive;
        private DataGridViewTextBoxColumn cName;
        private DataGridViewTextBoxColumn cWidth;
        private DataGridViewTextBoxColumn cHeight;
        private DataGridViewTextBoxColumn cBorderX;
        private DataGridViewTextBoxColumn cBorderY;
        private DataGridViewComboBoxColumn cUnit;
        private DataGridViewTextBoxColumn cCost;
        private DataGridViewTextBoxColumn cComments;
    }
}
