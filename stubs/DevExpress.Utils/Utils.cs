// Stand-in for DevExpress.Utils (DevExpress WinForms): the shared appearance, default-boolean and
// tool-tip pieces that CodeBase's forms call. Written from its callers; tool tips are shown with
// System.Windows.Forms.ToolTip.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { False, True }

    /// <summary>Whether an appearance's own colours are used.</summary>
    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
    }

    /// <summary>Colours and font style of an element; Reset returns them to the defaults.</summary>
    public class AppearanceObject
    {
        public event EventHandler Changed;
        Color backColor = Color.Empty, foreColor = Color.Empty;
        FontStyle fontStyleDelta = FontStyle.Regular;
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public Color BackColor { get { return backColor; } set { backColor = value; Options.UseBackColor = true; OnChanged(); } }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; OnChanged(); } }
        public FontStyle FontStyleDelta { get { return fontStyleDelta; } set { fontStyleDelta = value; OnChanged(); } }
        public void Reset()
        {
            backColor = Color.Empty; foreColor = Color.Empty; fontStyleDelta = FontStyle.Regular;
            Options.UseBackColor = false; OnChanged();
        }
        void OnChanged() { Changed?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>A tool tip's object and text, as the GetActiveObjectInfo handler hands it back.</summary>
    public class ToolTipControlInfo
    {
        public ToolTipControlInfo(object obj, string text) { Object = obj; Text = text; }
        public object Object { get; }
        public string Text { get; }
    }

    public class ToolTipControllerGetActiveObjectInfoEventArgs : EventArgs
    {
        public ToolTipControllerGetActiveObjectInfoEventArgs(Control control, Point position)
        {
            SelectedControl = control; ControlMousePosition = position;
        }
        public Control SelectedControl { get; }
        public Point ControlMousePosition { get; }
        public ToolTipControlInfo Info { get; set; }
    }

    /// <summary>
    /// Asks its handler, as the mouse moves over a control that uses it, which object is under the
    /// mouse and what its tip says, and shows that tip.
    /// </summary>
    public class ToolTipController : Component
    {
        readonly ToolTip tip = new ToolTip();
        object shownObject;
        public event EventHandler<ToolTipControllerGetActiveObjectInfoEventArgs> GetActiveObjectInfo;
        public ToolTipController() { }
        public ToolTipController(IContainer container) { container?.Add(this); }

        /// <summary>Called by a control that uses this controller when the mouse moves over it.</summary>
        public void ProcessMouseMove(Control control, Point position)
        {
            var e = new ToolTipControllerGetActiveObjectInfoEventArgs(control, position);
            GetActiveObjectInfo?.Invoke(this, e);
            if (e.Info == null || string.IsNullOrEmpty(e.Info.Text)) { shownObject = null; tip.Hide(control); return; }
            if (Equals(e.Info.Object, shownObject)) return;
            shownObject = e.Info.Object;
            tip.Show(e.Info.Text, control, position.X + 12, position.Y + 18);
        }

        protected override void Dispose(bool disposing) { if (disposing) tip.Dispose(); base.Dispose(disposing); }
    }

    /// <summary>A rich tool tip; CodeBase only declares a field of this type.</summary>
    public class SuperToolTip
    {
    }
}

namespace DevExpress.Utils.Animation
{
    public enum WaitingAnimatorType { Ring }
}
