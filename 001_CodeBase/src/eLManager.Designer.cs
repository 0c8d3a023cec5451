using System.Windows.Forms;

namespace CodeBase;

internal partial class eLManager
{
    private System.ComponentModel.IContainer components = null;
    internal TextBox txtStatus;
    internal Label lblLicenseCode;
    internal TextBox txtLicenseCode;
    internal Button btnActivate;
    internal Button btnCheckOut;
    internal Button btnCheckIn;
    internal Button btnReturn;
    internal Button btnLog;
    internal Button btnClose;

    private void InitializeComponent()
    {
        this.txtStatus = new TextBox();
        this.lblLicenseCode = new Label();
        this.txtLicenseCode = new TextBox();
        this.btnActivate = new Button();
        this.btnCheckOut = new Button();
        this.btnCheckIn = new Button();
        this.btnReturn = new Button();
        this.btnLog = new Button();
        this.btnClose = new Button();
        this.SuspendLayout();
        //
        // txtStatus
        //
        this.txtStatus.Location = new System.Drawing.Point(12, 12);
        this.txtStatus.Multiline = true;
        this.txtStatus.Name = "txtStatus";
        this.txtStatus.ReadOnly = true;
        this.txtStatus.ScrollBars = ScrollBars.Vertical;
        this.txtStatus.Size = new System.Drawing.Size(460, 180);
        this.txtStatus.TabIndex = 0;
        this.txtStatus.TabStop = false;
        //
        // lblLicenseCode
        //
        this.lblLicenseCode.AutoSize = true;
        this.lblLicenseCode.Location = new System.Drawing.Point(12, 205);
        this.lblLicenseCode.Name = "lblLicenseCode";
        this.lblLicenseCode.Text = "License Code:";
        //
        // txtLicenseCode
        //
        this.txtLicenseCode.Location = new System.Drawing.Point(100, 202);
        this.txtLicenseCode.Name = "txtLicenseCode";
        this.txtLicenseCode.Size = new System.Drawing.Size(281, 20);
        this.txtLicenseCode.TabIndex = 1;
        //
        // btnActivate
        //
        this.btnActivate.Location = new System.Drawing.Point(387, 200);
        this.btnActivate.Name = "btnActivate";
        this.btnActivate.Size = new System.Drawing.Size(85, 23);
        this.btnActivate.TabIndex = 2;
        this.btnActivate.Text = "Activate";
        this.btnActivate.Click += new System.EventHandler(this.btnActivate_Click);
        //
        // btnCheckOut
        //
        this.btnCheckOut.Location = new System.Drawing.Point(12, 236);
        this.btnCheckOut.Name = "btnCheckOut";
        this.btnCheckOut.Size = new System.Drawing.Size(85, 23);
        this.btnCheckOut.TabIndex = 3;
        this.btnCheckOut.Text = "Check Out";
        this.btnCheckOut.Click += new System.EventHandler(this.btnCheckOut_Click);
        //
        // btnCheckIn
        //
        this.btnCheckIn.Location = new System.Drawing.Point(103, 236);
        this.btnCheckIn.Name = "btnCheckIn";
        this.btnCheckIn.Size = new System.Drawing.Size(85, 23);
        this.btnCheckIn.TabIndex = 4;
        this.btnCheckIn.Text = "Check In";
        this.btnCheckIn.Click += new System.EventHandler(this.btnCheckIn_Click);
        //
        // btnReturn
        //
        this.btnReturn.Location = new System.Drawing.Point(194, 236);
        this.btnReturn.Name = "btnReturn";
        this.btnReturn.Size = new System.Drawing.Size(96, 23);
        this.btnReturn.TabIndex = 5;
        this.btnReturn.Text = "Return License";
        this.btnReturn.Click += new System.EventHandler(this.btnReturn_Click);
        //
        // btnLog
        //
        this.btnLog.Location = new System.Drawing.Point(296, 236);
        this.btnLog.Name = "btnLog";
        this.btnLog.Size = new System.Drawing.Size(85, 23);
        this.btnLog.TabIndex = 6;
        this.btnLog.Text = "Log";
        this.btnLog.Click += new System.EventHandler(this.btnLog_Click);
        //
        // btnClose
        //
        this.btnClose.DialogResult = DialogResult.Cancel;
        this.btnClose.Location = new System.Drawing.Point(387, 236);
        this.btnClose.Name = "btnClose";
        this.btnClose.Size = new System.Drawing.Size(85, 23);
        this.btnClose.TabIndex = 7;
        this.btnClose.Text = "Close";
        this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
        //
        // eLManager
        //
        this.AcceptButton = this.btnActivate;
        this.CancelButton = this.btnClose;
        this.ClientSize = new System.Drawing.Size(484, 271);
        this.Controls.Add(this.txtStatus);
        this.Controls.Add(this.lblLicenseCode);
        this.Controls.Add(this.txtLicenseCode);
        this.Controls.Add(this.btnActivate);
        this.Controls.Add(this.btnCheckOut);
        this.Controls.Add(this.btnCheckIn);
        this.Controls.Add(this.btnReturn);
        this.Controls.Add(this.btnLog);
        this.Controls.Add(this.btnClose);
        this.FormBorderStyle = FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "eLManager";
        this.StartPosition = FormStartPosition.CenterScreen;
        this.Text = "eLicense Manager";
        this.ResumeLayout(false);
        this.PerformLayout();
    }
}
