// Stand-in for Telerik UI for WinForms (Telerik.WinControls.UI.dll, a commercial library that no package
// registry serves). It replaces the forms, buttons, labels, text boxes, check and radio buttons, progress
// bar, validation provider and open-file dialog of Telerik.WinControls.UI with plain WinForms controls
// carrying the Telerik members MerchantUltimate calls. ISupportInitialize is there for the designers.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.Enumerations;

namespace Telerik.WinControls.UI
{
    public class RadForm : Form, ISupportInitialize
    {
        bool loaded;
        public RootRadElement RootElement { get; } = new RootRadElement();
        public string ThemeName { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }

        /// <summary>Load is raised once per form, as on .NET: Mono raises it again when MdiParent is
        /// set after Show (the program's menus do "X.Show(): X.MdiParent = Me").</summary>
        protected override void OnLoad(EventArgs e)
        {
            if (loaded) return;
            loaded = true;
            base.OnLoad(e);
        }

        /// <summary>Mono moves a form that is already shown into the MDI client (the menus do
        /// "X.Show(): X.MdiParent = Me") by making its window anew, and the old windows of its controls
        /// stay over the new ones, so typed keys never reach them. The controls of such a form step out
        /// of it until its new window is made, and come back into that.</summary>
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is MdiClient) e.Control.ControlAdded += MdiChildAdded;
        }

        static void MdiChildAdded(object sender, ControlEventArgs e)
        {
            var child = e.Control;
            if (!child.IsHandleCreated) return;
            var controls = new Control[child.Controls.Count];
            child.Controls.CopyTo(controls, 0);
            child.Controls.Clear();
            EventHandler back = null;
            back = (s, a) => { child.HandleCreated -= back; child.Controls.AddRange(controls); };
            child.HandleCreated += back;
        }

        /// <summary>A modal dialog that disposes itself ("Me.Dispose()") ends its loop as Close does:
        /// Mono enables the windows its ShowDialog disabled only in FormClosed, which its loop leaves
        /// out for a dialog destroyed with no DialogResult, so they stayed disabled.</summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && Modal && DialogResult == DialogResult.None) DialogResult = DialogResult.Cancel;
            base.Dispose(disposing);
        }
    }

    public class RadButton : Button, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public ContentAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
        public ContentAlignment ImageAlignment { get => ImageAlign; set => ImageAlign = value; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RadLabel : Label, ISupportInitialize
    {
        public RadLabel() { AutoSize = true; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RadTextBox : TextBox, ISupportInitialize
    {
        public RootRadElement RootElement { get; } = new RootRadElement();
        public string ThemeName { get; set; }
        /// <summary>Hint text for the box; kept, not drawn.</summary>
        public string EmbeddedLabelText { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public enum MaskType { None, Standard, Numeric, EMail }

    public class RadMaskedEditBox : MaskedTextBox, ISupportInitialize
    {
        public MaskType MaskType { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public delegate void StateChangedEventHandler(object sender, StateChangedEventArgs args);

    public class StateChangedEventArgs : EventArgs
    {
        public StateChangedEventArgs(ToggleState toggleState) { ToggleState = toggleState; }
        public ToggleState ToggleState { get; }
    }

    /// <summary>A check box whose ToggleState follows CheckState both ways (Off/On/Indeterminate).</summary>
    public class RadCheckBox : CheckBox, ISupportInitialize
    {
        public ToggleState ToggleState
        {
            get => (ToggleState)(int)CheckState;
            set => CheckState = (CheckState)(int)value;
        }

        public bool IsChecked { get => Checked; set => Checked = value; }

        public event StateChangedEventHandler ToggleStateChanged;
        ToggleState raised;

        // Checked and CheckState each raise their own event (Mono raises only one of them for Checked).
        protected override void OnCheckedChanged(EventArgs e) { base.OnCheckedChanged(e); RaiseToggleStateChanged(); }
        protected override void OnCheckStateChanged(EventArgs e) { base.OnCheckStateChanged(e); RaiseToggleStateChanged(); }

        void RaiseToggleStateChanged()
        {
            if (ToggleState == raised) return;
            raised = ToggleState;
            ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(raised));
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A radio button whose ToggleState and CheckState follow Checked both ways.</summary>
    public class RadRadioButton : RadioButton, ISupportInitialize
    {
        public ToggleState ToggleState
        {
            get => Checked ? ToggleState.On : ToggleState.Off;
            set => Checked = value == ToggleState.On;
        }

        public CheckState CheckState
        {
            get => Checked ? CheckState.Checked : CheckState.Unchecked;
            set => Checked = value == CheckState.Checked;
        }

        public bool IsChecked { get => Checked; set => Checked = value; }

        public event StateChangedEventHandler ToggleStateChanged;

        protected override void OnCheckedChanged(EventArgs e)
        {
            base.OnCheckedChanged(e);
            ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(ToggleState));
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>A progress bar: Value1 is its value; separators, dashes and text placement are kept, not drawn.</summary>
    public class RadProgressBar : ProgressBar, ISupportInitialize
    {
        public int Value1 { get => Value; set => Value = value; }
        public int StepWidth { get; set; }
        public Color SeparatorColor1 { get; set; }
        public int SeparatorWidth { get; set; }
        public bool ShowProgressIndicators { get; set; }
        public bool IntegralDash { get; set; }
        public ContentAlignment TextAlignment { get; set; }
        public string ThemeName { get; set; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Keeps a validation rule per control; a rule of Nothing removes it.</summary>
    public class RadValidationProvider : Component, ISupportInitialize
    {
        readonly Dictionary<Control, object> rules = new Dictionary<Control, object>();

        public RadValidationProvider(IContainer container) { container?.Add(this); }

        public void SetValidationRule(Control control, object rule)
        {
            if (rule == null) rules.Remove(control); else rules[control] = rule;
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    /// <summary>Wraps the WinForms OpenFileDialog.</summary>
    public class RadOpenFileDialog : Component
    {
        readonly OpenFileDialog dialog = new OpenFileDialog();

        public string Filter { get => dialog.Filter; set => dialog.Filter = value; }
        public int FilterIndex { get => dialog.FilterIndex; set => dialog.FilterIndex = value; }
        public string FileName { get => dialog.FileName; set => dialog.FileName = value; }

        public DialogResult ShowDialog() => dialog.ShowDialog();

        protected override void Dispose(bool disposing)
        {
            if (disposing) dialog.Dispose();
            base.Dispose(disposing);
        }
    }
}
