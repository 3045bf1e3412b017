// Stands in for Telerik UI for WinForms: base elements, enums, themes and namespaces the program uses, on System.Windows.Forms.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;

namespace Telerik.WinControls
{
    public enum RadDropDownStyle { DropDown, DropDownList }
    public enum RadMessageIcon { None, Info, Question, Error, Exclamation }
    public enum GradientStyles { Solid, Linear, Radial, Glass, OfficeGlass, OfficeGlassRect, Vista, Gel }

    /// <summary>An element of a control's element tree; here it only keeps the values callers set.</summary>
    public class RadElement
    {
        public string Name { get; set; }
        public bool StretchVertically { get; set; }
        public bool StretchHorizontally { get; set; }
        public bool ApplyShapeToControl { get; set; }
    }

    public static class ThemeResolutionService
    {
        public static string ApplicationThemeName { get; set; }
    }

    public class RadThemeManager : Component { }
}

namespace Telerik.WinControls.Primitives
{
    public class FillPrimitive : RadElement
    {
        public Color BackColor { get; set; }
        public GradientStyles GradientStyle { get; set; }
        public float GradientPercentage { get; set; }
    }
}

namespace Telerik.WinControls.Themes
{
    public class Office2010BlueTheme : Component { }
}

namespace Telerik.WinControls.Enumerations
{
    public enum ToggleState { Off, On, Indeterminate }
}

namespace Telerik.WinControls.Data
{
    /// <summary>A read-only view of items (SelectedItems of a list control).</summary>
    public interface IReadOnlyCollection<T> : IEnumerable<T>
    {
        int Count { get; }
        T this[int index] { get; }
        bool Contains(T item);
        int IndexOf(T item);
    }
}

// Namespaces the program only imports.
namespace Telerik.WinControls.UI.Localization { internal static class Unused { } }
namespace Telerik.WinControls.UI.Docking { internal static class Unused { } }
namespace Telerik.WinControls.UI.Export { internal static class Unused { } }
namespace Telerik.WinControls.UI.Common { internal static class Unused { } }
namespace Telerik.Data.Core.Fluent { internal static class Unused { } }
