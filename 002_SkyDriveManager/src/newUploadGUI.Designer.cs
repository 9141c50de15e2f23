namespace SkyDriveManager
{
    partial class newUploadGUI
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
            this.label1 = new System.Windows.Forms.Label();
            this.filesTextBox = new System.Windows.Forms.TextBox();
            this.addFileBtn = new System.Windows.Forms.Button();
            this.label2 = new System.Windows.Forms.Label();
            this.accountComboBox = new System.Windows.Forms.ComboBox();
            this.label3 = new System.Windows.Forms.Label();
            this.labelTextBox = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.uploadUrlTextBox = new System.Windows.Forms.TextBox();
            this.label5 = new System.Windows.Forms.Label();
            this.descriptionTextBox = new System.Windows.Forms.TextBox();
            this.okBtn = new System.Windows.Forms.Button();
            this.cancelBtn = new System.Windows.Forms.Button();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.SuspendLayout();
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(12, 9);
            this.label1.Size = new System.Drawing.Size(120, 13);
            this.label1.Text = "上传文件 (每行一个):";
            this.label1.Name = "label1";
            this.label1.TabIndex = 0;
            // 
            // filesTextBox
            // 
            this.filesTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right | System.Windows.Forms.AnchorStyles.Bottom));
            this.filesTextBox.Location = new System.Drawing.Point(12, 27);
            this.filesTextBox.AcceptsReturn = true;
            this.filesTextBox.Multiline = true;
            this.filesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.filesTextBox.WordWrap = false;
            this.filesTextBox.Size = new System.Drawing.Size(379, 110);
            this.filesTextBox.Name = "filesTextBox";
            this.filesTextBox.TabIndex = 1;
            // 
            // addFileBtn
            // 
            this.addFileBtn.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right));
            this.addFileBtn.Location = new System.Drawing.Point(397, 27);
            this.addFileBtn.Size = new System.Drawing.Size(75, 28);
            this.addFileBtn.Text = "添加文件...";
            this.addFileBtn.UseVisualStyleBackColor = true;
            this.addFileBtn.Name = "addFileBtn";
            this.addFileBtn.TabIndex = 2;
            this.addFileBtn.Click += new System.EventHandler(this.addFileBtn_Click);
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(12, 152);
            this.label2.Size = new System.Drawing.Size(30, 13);
            this.label2.Text = "账号:";
            this.label2.Name = "label2";
            this.label2.TabIndex = 3;
            // 
            // accountComboBox
            // 
            this.accountComboBox.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.accountComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.accountComboBox.Location = new System.Drawing.Point(84, 149);
            this.accountComboBox.Size = new System.Drawing.Size(388, 21);
            this.accountComboBox.Name = "accountComboBox";
            this.accountComboBox.TabIndex = 4;
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(12, 179);
            this.label3.Size = new System.Drawing.Size(30, 13);
            this.label3.Text = "标签:";
            this.label3.Name = "label3";
            this.label3.TabIndex = 5;
            // 
            // labelTextBox
            // 
            this.labelTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.labelTextBox.Location = new System.Drawing.Point(84, 176);
            this.labelTextBox.Size = new System.Drawing.Size(388, 20);
            this.labelTextBox.Name = "labelTextBox";
            this.labelTextBox.TabIndex = 6;
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(12, 205);
            this.label4.Size = new System.Drawing.Size(54, 13);
            this.label4.Text = "上传目录:";
            this.label4.Name = "label4";
            this.label4.TabIndex = 7;
            // 
            // uploadUrlTextBox
            // 
            this.uploadUrlTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.uploadUrlTextBox.Location = new System.Drawing.Point(84, 202);
            this.uploadUrlTextBox.Size = new System.Drawing.Size(388, 20);
            this.uploadUrlTextBox.Name = "uploadUrlTextBox";
            this.uploadUrlTextBox.TabIndex = 8;
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(12, 231);
            this.label5.Size = new System.Drawing.Size(30, 13);
            this.label5.Text = "备注:";
            this.label5.Name = "label5";
            this.label5.TabIndex = 9;
            // 
            // descriptionTextBox
            // 
            this.descriptionTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right));
            this.descriptionTextBox.Location = new System.Drawing.Point(84, 228);
            this.descriptionTextBox.Size = new System.Drawing.Size(388, 20);
            this.descriptionTextBox.Name = "descriptionTextBox";
            this.descriptionTextBox.TabIndex = 10;
            // 
            // okBtn
            // 
            this.okBtn.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
            this.okBtn.Location = new System.Drawing.Point(316, 262);
            this.okBtn.Size = new System.Drawing.Size(75, 28);
            this.okBtn.Text = "确定";
            this.okBtn.UseVisualStyleBackColor = true;
            this.okBtn.Name = "okBtn";
            this.okBtn.TabIndex = 11;
            this.okBtn.Click += new System.EventHandler(this.okBtn_Click);
            // 
            // cancelBtn
            // 
            this.cancelBtn.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
            this.cancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.cancelBtn.Location = new System.Drawing.Point(397, 262);
            this.cancelBtn.Size = new System.Drawing.Size(75, 28);
            this.cancelBtn.Text = "取消";
            this.cancelBtn.UseVisualStyleBackColor = true;
            this.cancelBtn.Name = "cancelBtn";
            this.cancelBtn.TabIndex = 12;
            // 
            // openFileDialog1
            // 
            this.openFileDialog1.Multiselect = true;
            this.openFileDialog1.Title = "选择上传文件";
            // 
            // newUploadGUI
            // 
            this.AcceptButton = this.okBtn;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.cancelBtn;
            this.ClientSize = new System.Drawing.Size(484, 298);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.filesTextBox);
            this.Controls.Add(this.addFileBtn);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.accountComboBox);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.labelTextBox);
            this.Controls.Add(this.label4);
            this.Controls.Add(this.uploadUrlTextBox);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.descriptionTextBox);
            this.Controls.Add(this.okBtn);
            this.Controls.Add(this.cancelBtn);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "newUploadGUI";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "新增上传";
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox filesTextBox;
        private System.Windows.Forms.Button addFileBtn;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.ComboBox accountComboBox;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox labelTextBox;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox uploadUrlTextBox;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.TextBox descriptionTextBox;
        private System.Windows.Forms.Button okBtn;
        private System.Windows.Forms.Button cancelBtn;
        private System.Windows.Forms.OpenFileDialog openFileDialog1;
    }
}
