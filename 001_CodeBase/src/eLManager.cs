/*
 * Defines the entry point and constructor of a Windows Forms window whose behavior depends on a
 * usage mode. Main starts the application with the project's shared instance of this form, and the
 * constructor wires its load, closing and IME handlers before building the controls.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using static CodeBase.My.MyProject;

#pragma warning disable 1591

namespace CodeBase;

internal partial class eLManager : Form
{
    public enum FormUsageEnum
    {
        Normal,
        CheckInExit,
        NetworkLicenseCheckOut,
        GenerateHashCodeSetup,
        Display,
        Activate
    }

    [STAThread]
    public static void Main() {
        // The message loop runs on the shared default instance, so closing that form ends the
        // application.
        global::System.Windows.Forms.Application.Run(global::CodeBase.My.MyProject.Forms.eLManager);
    }

    [DebuggerNonUserCode()]
    public eLManager() {
        this.FormClosing += elManager_FormClosing;
        this.Load += eLManager_Load;
        this.ImeModeChanged += eLManager_ImeModeChanged;
        // A new form starts in Normal mode with no network license checked out, an empty log, no
        // cancel request and an empty key list.
        this.FormUsage = FormUsageEnum.Normal;
        this.NetworkLicenseCheckedOut = false;
        this.Logstring = "";
        this.CancelAndExit = false;
        this.Keys = new List<string>();
        this.InitializeComponent();
    }

    [DebuggerNonUserCode()]
    protected override void Dispose(bool disposing) {
        try {
            // The components container is released only on explicit disposal and only if it
            // exists; base.Dispose runs even if that call throws.
            if (disposing && components != null) {
                components.Dispose();
            }
        }
        finally {
            base.Dispose(disposing);
        }
    }
}
