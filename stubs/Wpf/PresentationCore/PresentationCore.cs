// Stand-in for WPF's PresentationCore assembly at run time under Mono, which has no WPF: only the type
// names (and base classes) that loading LinqLayer's classes needs, so that its non-WPF classes
// load. Nothing here draws or runs; the build compiles against the real reference assemblies.
[assembly: System.Reflection.AssemblyVersion("4.0.0.0")]

namespace System.Windows
{
    public struct Duration { }
    public struct FontWeight { }
    public abstract class FontWeights { }
    public interface IInputElement { }
    public class RoutedEventArgs : System.EventArgs { }
    /// <summary>
    /// Takes System.EventArgs where WPF's RoutedEventHandler takes RoutedEventArgs, and each input
    /// handler delegate below does the same where WPF's takes its own argument type.
    /// </summary>
    public delegate void RoutedEventHandler(object sender, System.EventArgs e);
    public class UIElement : global::System.Windows.Media.Visual { }
    /// <summary>
    /// Declares no members, unlike WPF, where Visibility has Visible, Hidden and Collapsed.
    /// </summary>
    public enum Visibility { }
}
namespace System.Windows.Input
{
    public class CanExecuteRoutedEventArgs : global::System.Windows.RoutedEventArgs { }
    public delegate void CanExecuteRoutedEventHandler(object sender, System.EventArgs e);
    public class CommandBinding { }
    public class ExecutedRoutedEventArgs : global::System.Windows.RoutedEventArgs { }
    public delegate void ExecutedRoutedEventHandler(object sender, System.EventArgs e);
    public class InputEventArgs : global::System.Windows.RoutedEventArgs { }
    public abstract class Mouse { }
    public class MouseButtonEventArgs : global::System.Windows.Input.MouseEventArgs { }
    public delegate void MouseButtonEventHandler(object sender, System.EventArgs e);
    public class MouseEventArgs : global::System.Windows.Input.InputEventArgs { }
    public delegate void MouseEventHandler(object sender, System.EventArgs e);
    public class RoutedCommand { }
}
namespace System.Windows.Media
{
    public abstract class Brush : global::System.Windows.Media.Animation.Animatable { }
    public class Brushes { }
    public struct Color { }
    public class Colors { }
    public abstract class GradientBrush : global::System.Windows.Media.Brush { }
    public class GradientStop : global::System.Windows.Media.Animation.Animatable { }
    public class GradientStopCollection : global::System.Windows.Media.Animation.Animatable { }
    public abstract class ImageSource : global::System.Windows.Media.Animation.Animatable { }
    public class LinearGradientBrush : global::System.Windows.Media.GradientBrush { }
    public class SolidColorBrush : global::System.Windows.Media.Brush { }
    public abstract class Visual : global::System.Windows.DependencyObject { }
}
namespace System.Windows.Media.Animation
{
    /// <summary>
    /// Returns null, where WPF's Animatable leaves CreateInstanceCore abstract and each concrete
    /// freezable returns a new instance of its own type.
    /// </summary>
    public abstract class Animatable : global::System.Windows.Freezable { protected override System.Windows.Freezable CreateInstanceCore() { return null; } }
    public abstract class AnimationTimeline : global::System.Windows.Media.Animation.Timeline { }
    public class ColorAnimation : global::System.Windows.Media.Animation.ColorAnimationBase { }
    public abstract class ColorAnimationBase : global::System.Windows.Media.Animation.AnimationTimeline { }
    public abstract class Timeline : global::System.Windows.Media.Animation.Animatable { }
}
namespace System.Windows.Media.Effects
{
    public abstract class BitmapEffect : global::System.Windows.Media.Animation.Animatable { }
    public class DropShadowEffect : global::System.Windows.Media.Effects.Effect { }
    public abstract class Effect : global::System.Windows.Media.Animation.Animatable { }
}
namespace System.Windows.Media.Imaging
{
    public class BitmapImage : global::System.Windows.Media.Imaging.BitmapSource { }
    public abstract class BitmapSource : global::System.Windows.Media.ImageSource { }
}
