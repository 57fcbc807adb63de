// Stand-in for Telerik UI for WinForms (Telerik.WinControls.dll, a commercial library that no package
// registry serves). It replaces the parts of Telerik.WinControls, .Enumerations, .Themes and .Data that
// MerchantUltimate calls, on plain System.Windows.Forms: message boxes, themes and the root element.
using System.Collections.Generic;
using System.Windows.Forms;

namespace Telerik.WinControls
{
    public enum RadMessageIcon { None, Info, Question, Exclamation, Error }

    public enum RadDropDownStyle { DropDown, DropDownList }

    /// <summary>Shows a real WinForms message box with the matching icon.</summary>
    public static class RadMessageBox
    {
        public static bool ShowInTaskbar { get; set; }

        public static DialogResult Show(string text, string caption = "",
            MessageBoxButtons buttons = MessageBoxButtons.OK, RadMessageIcon icon = RadMessageIcon.None)
        {
            return MessageBox.Show(text, caption, buttons, ToMessageBoxIcon(icon));
        }

        static MessageBoxIcon ToMessageBoxIcon(RadMessageIcon icon)
        {
            switch (icon)
            {
                case RadMessageIcon.Info: return MessageBoxIcon.Information;
                case RadMessageIcon.Question: return MessageBoxIcon.Question;
                case RadMessageIcon.Exclamation: return MessageBoxIcon.Exclamation;
                case RadMessageIcon.Error: return MessageBoxIcon.Error;
                default: return MessageBoxIcon.None;
            }
        }
    }

    /// <summary>Themes are not drawn: the name is only kept.</summary>
    public static class ThemeResolutionService
    {
        public static string ApplicationThemeName { get; set; }
    }

    /// <summary>The element tree root of a Rad control; its layout flags are kept, not applied.</summary>
    public class RootRadElement
    {
        public bool ApplyShapeToControl { get; set; }
        public bool StretchVertically { get; set; }
    }
}

namespace Telerik.WinControls.Enumerations
{
    public enum ToggleState { Off = 0, On = 1, Indeterminate = 2 }
}

namespace Telerik.WinControls.Themes
{
    public class Office2010BlueTheme
    {
    }
}

namespace Telerik.WinControls.Data
{
    public interface IReadOnlyCollection<T> : IEnumerable<T>
    {
        int Count { get; }
        T this[int index] { get; }
    }
}
