// Stand-in for WPF's PresentationFramework assembly at run time under Mono, which has no WPF: only the type
// names (and base classes) that loading LinqLayer's classes needs, so that its non-WPF classes
// load. Nothing here draws or runs; the build compiles against the real reference assemblies.
[assembly: System.Reflection.AssemblyVersion("4.0.0.0")]

namespace System.Windows
{
    public class Application : global::System.Windows.Threading.DispatcherObject { }
    public class FrameworkElement : global::System.Windows.UIElement { }
    /// <summary>
    /// Declares no members, unlike WPF's HorizontalAlignment with Left, Center, Right and Stretch,
    /// and VerticalAlignment below is likewise empty.
    /// </summary>
    public enum HorizontalAlignment { }
    public class ResourceDictionary { }
    public class SizeChangedEventArgs : global::System.Windows.RoutedEventArgs { }
    /// <summary>
    /// Takes System.EventArgs where WPF's SizeChangedEventHandler takes SizeChangedEventArgs, and
    /// the scroll, selection and text handler delegates below do the same with their own argument
    /// types.
    /// </summary>
    public delegate void SizeChangedEventHandler(object sender, System.EventArgs e);
    public enum VerticalAlignment { }
}
namespace System.Windows.Controls
{
    public class Border : global::System.Windows.Controls.Decorator { }
    public class Button : global::System.Windows.Controls.Primitives.ButtonBase { }
    public class Calendar : global::System.Windows.Controls.Control { }
    public class Canvas : global::System.Windows.Controls.Panel { }
    public class CheckBox : global::System.Windows.Controls.Primitives.ToggleButton { }
    public class ComboBox : global::System.Windows.Controls.Primitives.Selector { }
    public class ComboBoxItem : global::System.Windows.Controls.ListBoxItem { }
    public class ContentControl : global::System.Windows.Controls.Control { }
    public class ContextMenu : global::System.Windows.Controls.Primitives.MenuBase { }
    public class Control : global::System.Windows.FrameworkElement { }
    public class DataGrid : global::System.Windows.Controls.Primitives.MultiSelector { }
    public abstract class DataGridColumn : global::System.Windows.DependencyObject { }
    public class DataGridComboBoxColumn : global::System.Windows.Controls.DataGridColumn { }
    public class DataGridRow : global::System.Windows.Controls.Control { }
    public class Decorator : global::System.Windows.FrameworkElement { }
    public class Grid : global::System.Windows.Controls.Panel { }
    public class HeaderedItemsControl : global::System.Windows.Controls.ItemsControl { }
    public class Image : global::System.Windows.FrameworkElement { }
    public class ItemCollection : global::System.Windows.Data.CollectionView { }
    public class ItemsControl : global::System.Windows.Controls.Control { }
    public class ListBoxItem : global::System.Windows.Controls.ContentControl { }
    public class MenuItem : global::System.Windows.Controls.HeaderedItemsControl { }
    public abstract class Panel : global::System.Windows.FrameworkElement { }
    public class RadioButton : global::System.Windows.Controls.Primitives.ToggleButton { }
    public class ScrollChangedEventArgs : global::System.Windows.RoutedEventArgs { }
    public delegate void ScrollChangedEventHandler(object sender, System.EventArgs e);
    public class ScrollViewer : global::System.Windows.Controls.ContentControl { }
    public class SelectionChangedEventArgs : global::System.Windows.RoutedEventArgs { }
    public delegate void SelectionChangedEventHandler(object sender, System.EventArgs e);
    public class StackPanel : global::System.Windows.Controls.Panel { }
    public class TextBlock : global::System.Windows.FrameworkElement { }
    public class TextBox : global::System.Windows.Controls.Primitives.TextBoxBase { }
    public class TextChangedEventArgs : global::System.Windows.RoutedEventArgs { }
    public delegate void TextChangedEventHandler(object sender, System.EventArgs e);
    public class UIElementCollection { }
    public class UserControl : global::System.Windows.Controls.ContentControl { }
}
namespace System.Windows.Controls.Primitives
{
    public abstract class ButtonBase : global::System.Windows.Controls.ContentControl { }
    public abstract class MenuBase : global::System.Windows.Controls.ItemsControl { }
    public abstract class MultiSelector : global::System.Windows.Controls.Primitives.Selector { }
    public abstract class Selector : global::System.Windows.Controls.ItemsControl { }
    public abstract class TextBoxBase : global::System.Windows.Controls.Control { }
    public class ToggleButton : global::System.Windows.Controls.Primitives.ButtonBase { }
}
namespace System.Windows.Data
{
    /// <summary>
    /// Implements no interfaces, unlike WPF's CollectionView, which implements ICollectionView and
    /// IEnumerable, so an ItemCollection here cannot be enumerated.
    /// </summary>
    public class CollectionView : global::System.Windows.Threading.DispatcherObject { }
}
namespace System.Windows.Markup
{
    public interface IStyleConnector { }
}
namespace System.Windows.Shapes
{
    public class Rectangle : global::System.Windows.Shapes.Shape { }
    public abstract class Shape : global::System.Windows.FrameworkElement { }
}
