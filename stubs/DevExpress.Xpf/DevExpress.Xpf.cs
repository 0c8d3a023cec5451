// Stand-in for the DevExpress WPF controls (DevExpress.Xpf.Core, .Grid, .Editors, .Ribbon and the
// SVG images of DevExpress.Utils, the event-to-command behaviour of DevExpress.Mvvm.UI): the types
// and members that the Viewer's code and XAML use, built on the plain WPF controls. The message-box
// service shows a WPF message box and the document service opens each document in its own window;
// the ribbon is a tab control, the tree list a tree view built from its rows' key and parent fields.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using DevExpress.Mvvm;

[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/core", "DevExpress.Xpf.Core")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/grid", "DevExpress.Xpf.Grid")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/editors", "DevExpress.Xpf.Editors")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/ribbon", "DevExpress.Xpf.Ribbon")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/mvvm", "DevExpress.Mvvm.UI")]

namespace DevExpress.Mvvm.UI
{
    /// <summary>Runs its command each time the named event of the element it is attached to is raised.</summary>
    public class EventToCommand : Freezable
    {
        public static readonly DependencyProperty CommandProperty =
            DependencyProperty.Register(nameof(Command), typeof(ICommand), typeof(EventToCommand));

        private DependencyObject _source;
        private string _eventName;

        public ICommand Command { get => (ICommand)GetValue(CommandProperty); set => SetValue(CommandProperty, value); }

        public string EventName { get => _eventName; set { _eventName = value; Subscribe(); } }

        internal void Attach(DependencyObject source)
        {
            _source = source;
            Subscribe();
        }

        private void Subscribe()
        {
            if (_source is null || _eventName is null)
            {
                return;
            }
            EventInfo info = _source.GetType().GetEvent(_eventName);
            MethodInfo handler = typeof(EventToCommand).GetMethod(nameof(OnEvent), BindingFlags.NonPublic | BindingFlags.Instance);
            info.AddEventHandler(_source, Delegate.CreateDelegate(info.EventHandlerType, this, handler));
        }

        private void OnEvent(object sender, EventArgs e)
        {
            if (Command?.CanExecute(null) == true)
            {
                Command.Execute(null);
            }
        }

        protected override Freezable CreateInstanceCore() => new EventToCommand();
    }

    /// <summary>Holds the behaviours of an element; those added are attached to it.</summary>
    public static class Interaction
    {
        private static readonly DependencyProperty BehaviorsProperty = DependencyProperty.RegisterAttached(
            "BehaviorsInternal", typeof(FreezableCollection<EventToCommand>), typeof(Interaction));

        public static FreezableCollection<EventToCommand> GetBehaviors(DependencyObject element)
        {
            var behaviors = (FreezableCollection<EventToCommand>)element.GetValue(BehaviorsProperty);
            if (behaviors is null)
            {
                behaviors = new FreezableCollection<EventToCommand>();
                ((INotifyCollectionChanged)behaviors).CollectionChanged += (sender, e) =>
                {
                    foreach (EventToCommand behavior in e.NewItems ?? Array.Empty<EventToCommand>())
                    {
                        behavior.Attach(element);
                    }
                };
                element.SetValue(BehaviorsProperty, behaviors);
            }
            return behaviors;
        }
    }
}

namespace DevExpress.Utils.Svg
{
    public class SvgElement
    {
        public string StyleName { get; set; }
        public List<string> Styles { get; } = new List<string>();
    }

    /// <summary>An SVG image kept as its elements; Clone hands each element to the caller's action.</summary>
    public class SvgImage
    {
        public List<SvgElement> Elements { get; } = new List<SvgElement>();

        public SvgImage Clone(Action<SvgElement, Hashtable> styleAction)
        {
            SvgImage copy = new SvgImage();
            foreach (SvgElement element in Elements)
            {
                SvgElement elementCopy = new SvgElement { StyleName = element.StyleName };
                elementCopy.Styles.AddRange(element.Styles);
                Hashtable properties = new Hashtable();
                styleAction(elementCopy, properties);
                if (properties["StyleName"] is string styleName)
                {
                    elementCopy.StyleName = styleName;
                }
                copy.Elements.Add(elementCopy);
            }
            return copy;
        }
    }
}

namespace DevExpress.Xpf.Core
{
    using DevExpress.Utils.Svg;

    public static class ApplicationThemeHelper
    {
        public static string ApplicationThemeName { get; set; }
    }

    public class Theme
    {
        private Theme(string name) { Name = name; }
        public string Name { get; }
        public static Theme Win11Light { get; } = new Theme("Win11Light");
        public static Theme Win11Dark { get; } = new Theme("Win11Dark");
    }

    public static class ThemeManager
    {
        public static readonly DependencyProperty ThemeNameProperty =
            DependencyProperty.RegisterAttached("ThemeName", typeof(string), typeof(ThemeManager));

        public static void SetTheme(DependencyObject element, Theme theme) => element.SetValue(ThemeNameProperty, theme.Name);
    }

    public class ThemedWindow : Window { }

    /// <summary>Reads the style names of an SVG file's elements.</summary>
    public static class SvgImageHelper
    {
        public static SvgImage CreateImage(Uri uri)
        {
            SvgImage image = new SvgImage();
            using (var stream = Application.GetResourceStream(uri).Stream)
            {
                foreach (var element in System.Xml.Linq.XDocument.Load(stream).Descendants())
                {
                    image.Elements.Add(new SvgElement { StyleName = (string)element.Attribute("class") });
                }
            }
            return image;
        }
    }

    /// <summary>Loads an SVG resource as an image; the stand-in draws it as a blank image of the given size.</summary>
    public class SvgImageSourceExtension : MarkupExtension
    {
        public Uri Uri { get; set; }
        public Size Size { get; set; }

        public override object ProvideValue(IServiceProvider serviceProvider)
        {
            int width = Math.Max(1, (int)Size.Width), height = Math.Max(1, (int)Size.Height);
            return BitmapSource.Create(width, height, 96, 96, PixelFormats.Bgra32, null, new byte[width * height * 4], width * 4);
        }
    }

    public class DXMessageBoxService : IMessageBoxService
    {
        public MessageResult Show(string messageBoxText, string caption, MessageButton button, MessageIcon icon, MessageResult defaultResult)
        {
            MessageBoxImage image = icon switch
            {
                MessageIcon.Error => MessageBoxImage.Error,
                MessageIcon.Question => MessageBoxImage.Question,
                MessageIcon.Warning => MessageBoxImage.Warning,
                MessageIcon.Information => MessageBoxImage.Information,
                _ => MessageBoxImage.None,
            };
            MessageBoxResult defaultButton = defaultResult switch
            {
                MessageResult.OK => MessageBoxResult.OK,
                MessageResult.Cancel => MessageBoxResult.Cancel,
                MessageResult.Yes => MessageBoxResult.Yes,
                MessageResult.No => MessageBoxResult.No,
                _ => MessageBoxResult.None,
            };
            MessageBoxButton buttons = button switch
            {
                MessageButton.OKCancel => MessageBoxButton.OKCancel,
                MessageButton.YesNoCancel => MessageBoxButton.YesNoCancel,
                MessageButton.YesNo => MessageBoxButton.YesNo,
                _ => MessageBoxButton.OK,
            };
            return MessageBox.Show(messageBoxText, caption, buttons, image, defaultButton) switch
            {
                MessageBoxResult.OK => MessageResult.OK,
                MessageBoxResult.Cancel => MessageResult.Cancel,
                MessageBoxResult.Yes => MessageResult.Yes,
                MessageBoxResult.No => MessageResult.No,
                _ => MessageResult.None,
            };
        }
    }

    /// <summary>
    /// Shows each document's view model in its own window, through DocumentTemplateSelector. It
    /// stands in the owner window's tree, so its events can be bound to the window's view model.
    /// </summary>
    public class WindowedDocumentUIService : FrameworkElement, IDocumentManagerService, IDocumentOwner
    {
        /// <summary>
        /// A document in its own window. Closing asks the content first (unless forced); a document
        /// with DestroyOnClose is then destroyed and leaves Documents, any other one is only hidden.
        /// </summary>
        private class Document : IDocument
        {
            private readonly WindowedDocumentUIService _owner;
            private readonly Window _window;
            private bool _forcing;

            public Document(WindowedDocumentUIService owner, object content)
            {
                _owner = owner;
                Content = content;
                _window = new Window
                {
                    Content = content,
                    ContentTemplateSelector = owner.DocumentTemplateSelector,
                };
                // The user's activating a window makes it the active document, then gives it focus.
                _window.Activated += (sender, e) =>
                {
                    if (!ReferenceEquals(owner.ActiveDocument, this))
                    {
                        owner.ActiveDocument = this;
                        owner.ActiveDocumentChanged?.Invoke(owner, EventArgs.Empty);
                    }
                    owner.DocumentGotFocus?.Invoke(owner, EventArgs.Empty);
                };
                _window.Closing += (sender, e) =>
                {
                    if (!_forcing)
                    {
                        (Content as IDocumentContent)?.OnClose(e);
                    }
                    if (!e.Cancel && !DestroyOnClose)
                    {
                        e.Cancel = true;
                        _window.Hide();
                        ReportClosedByUser();
                    }
                };
                _window.Closed += (sender, e) =>
                {
                    Destroy();
                    ReportClosedByUser();
                };
            }

            public object Id { get; set; }
            public object Content { get; }
            public object Title { get => _window.Title; set => _window.Title = value?.ToString(); }
            public bool DestroyOnClose { get; set; }
            public bool Destroyed { get; private set; }

            /// <summary>Until the owner window has loaded, showing waits for it.</summary>
            public void Show()
            {
                Window ownerWindow = _owner.OwnerWindow;
                if (ownerWindow is not null && !ownerWindow.IsLoaded)
                {
                    ownerWindow.Loaded += (sender, e) => Show();
                    return;
                }
                if (!Destroyed)
                {
                    _window.Owner = ownerWindow;
                    _window.Show();
                }
            }

            public void Activate() => _window.Activate();

            public void Close(bool force = true)
            {
                _forcing = force;
                if (_window.IsLoaded)
                {
                    _window.Close();
                }
                else if (force && DestroyOnClose)
                {
                    Destroy();
                }
                _forcing = false;
            }

            private void Destroy()
            {
                if (Destroyed)
                {
                    return;
                }
                Destroyed = true;
                (Content as IDocumentContent)?.OnDestroy();
                _owner.Remove(this);
            }

            /// <summary>A window the user closed (not one closed by code) is reported once it is hidden or destroyed.</summary>
            private void ReportClosedByUser()
            {
                if (!_forcing)
                {
                    _owner.DocumentClosed?.Invoke(_owner, EventArgs.Empty);
                }
            }
        }

        private readonly List<Document> _documents = new List<Document>();
        private IDocument _activeDocument;

        /// <summary>The user made another document active.</summary>
        public event EventHandler ActiveDocumentChanged;
        /// <summary>A document's window was activated.</summary>
        public event EventHandler DocumentGotFocus;
        /// <summary>The user closed a document.</summary>
        public event EventHandler DocumentClosed;

        public Window OwnerWindow { get; set; }
        public DataTemplateSelector DocumentTemplateSelector { get; set; }

        public IEnumerable<IDocument> Documents => _documents.ToList();

        public IDocument ActiveDocument
        {
            get => _activeDocument;
            set
            {
                if (ReferenceEquals(_activeDocument, value))
                {
                    return;
                }
                _activeDocument = value;
                (value as Document)?.Activate();
            }
        }

        public IDocument CreateDocument(string documentType, object viewModel, object parameter, object parentViewModel)
        {
            Document document = new Document(this, viewModel);
            if (viewModel is IDocumentContent content)
            {
                content.DocumentOwner = this;
                document.Title = content.Title;
            }
            _documents.Add(document);
            document.Show();
            return document;
        }

        public void Close(IDocumentContent documentContent, bool force = true)
            => _documents.FirstOrDefault(document => ReferenceEquals(document.Content, documentContent))?.Close(force);

        private void Remove(Document document)
        {
            _documents.Remove(document);
            if (ReferenceEquals(_activeDocument, document))
            {
                ActiveDocument = null;
            }
        }
    }
}

namespace DevExpress.Xpf.Grid
{
    /// <summary>
    /// A tree of the flat rows in ItemsSource: a row goes under the row whose KeyFieldName value equals
    /// its ParentFieldName value (parents come first), each node is expanded as its
    /// ExpandStateFieldName says and shown with ItemTemplate; SelectedItem is the selected row.
    /// </summary>
    public class TreeListControl : ContentControl
    {
        public static readonly DependencyProperty ItemsSourceProperty = DependencyProperty.Register(
            nameof(ItemsSource), typeof(IEnumerable), typeof(TreeListControl), new PropertyMetadata((d, e) => ((TreeListControl)d).Build()));

        public static readonly DependencyProperty SelectedItemProperty = DependencyProperty.Register(
            nameof(SelectedItem), typeof(object), typeof(TreeListControl),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, (d, e) => ((TreeListControl)d).Select(e.NewValue)));

        private readonly TreeView _tree = new TreeView();

        public TreeListControl()
        {
            Content = _tree;
            _tree.SelectedItemChanged += (sender, e) => SelectedItem = (_tree.SelectedItem as TreeViewItem)?.DataContext;
        }

        public IEnumerable ItemsSource { get => (IEnumerable)GetValue(ItemsSourceProperty); set => SetValue(ItemsSourceProperty, value); }
        public object SelectedItem { get => GetValue(SelectedItemProperty); set => SetValue(SelectedItemProperty, value); }
        public string KeyFieldName { get; set; }
        public string ParentFieldName { get; set; }
        public string ExpandStateFieldName { get; set; }
        public DataTemplate ItemTemplate { get; set; }

        private void Build()
        {
            _tree.Items.Clear();
            Dictionary<object, TreeViewItem> nodes = new Dictionary<object, TreeViewItem>();
            foreach (object row in ItemsSource ?? Array.Empty<object>())
            {
                TreeViewItem node = new TreeViewItem { Header = row, HeaderTemplate = ItemTemplate, DataContext = row };
                if (ExpandStateFieldName is not null)
                {
                    node.SetBinding(TreeViewItem.IsExpandedProperty, new Binding(ExpandStateFieldName) { Mode = BindingMode.TwoWay });
                }
                nodes[Field(row, KeyFieldName)] = node;
                object parentKey = Field(row, ParentFieldName);
                if (parentKey is not null && nodes.TryGetValue(parentKey, out TreeViewItem parent))
                {
                    parent.Items.Add(node);
                }
                else
                {
                    _tree.Items.Add(node);
                }
            }
        }

        private static object Field(object row, string name) => row.GetType().GetProperty(name)?.GetValue(row) ?? string.Empty;

        private void Select(object row)
        {
            TreeViewItem node = Nodes(_tree.Items).FirstOrDefault(item => ReferenceEquals(item.DataContext, row));
            if (node is not null)
            {
                node.IsSelected = true;
            }
            else if (_tree.SelectedItem is TreeViewItem selected)
            {
                selected.IsSelected = false;
            }
        }

        private static IEnumerable<TreeViewItem> Nodes(ItemCollection items)
            => items.OfType<TreeViewItem>().SelectMany(item => new[] { item }.Concat(Nodes(item.Items)));
    }

    /// <summary>A grid over a DataGrid: PopulateColumns makes one column for each field of the items.</summary>
    public class GridControl : DataGrid
    {
        public void PopulateColumns()
        {
            AutoGenerateColumns = false;
            AutoGenerateColumns = true;
        }
    }
}

namespace DevExpress.Xpf.Editors
{
    public class EditValueChangedEventArgs : RoutedEventArgs
    {
    }

    public delegate void EditValueChangedEventHandler(object sender, EditValueChangedEventArgs e);

    public class TrackBarEdit : Slider
    {
        public event EditValueChangedEventHandler EditValueChanged;

        /// <summary>Reported once the binding has written the new value to its source.</summary>
        protected override void OnValueChanged(double oldValue, double newValue)
        {
            base.OnValueChanged(oldValue, newValue);
            Dispatcher.BeginInvoke(new Action(() => EditValueChanged?.Invoke(this, new EditValueChangedEventArgs())));
        }
    }

    /// <summary>
    /// A colour editor showing its colour: a click, or ShowPopup, opens a list of the named colours to
    /// pick from. ColorChanged is reported once the binding has written the new colour to its source.
    /// </summary>
    public class PopupColorEdit : ContentControl
    {
        public static readonly DependencyProperty ColorProperty = DependencyProperty.Register(
            nameof(Color), typeof(Color), typeof(PopupColorEdit),
            new FrameworkPropertyMetadata(Colors.Black, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                (d, e) => ((PopupColorEdit)d).OnColorChanged()));

        private readonly Border _swatch = new Border
        {
            MinWidth = 32, MinHeight = 16, BorderBrush = Brushes.Gray, BorderThickness = new Thickness(1), Background = Brushes.Black,
        };

        public PopupColorEdit()
        {
            Content = _swatch;
            MouseLeftButtonUp += (sender, e) => ShowPopup();
        }

        private void OnColorChanged()
        {
            _swatch.Background = new SolidColorBrush(Color);
            Dispatcher.BeginInvoke(new Action(() => ColorChanged?.Invoke(this, new RoutedEventArgs())));
        }

        public Color Color { get => (Color)GetValue(ColorProperty); set => SetValue(ColorProperty, value); }

        public event RoutedEventHandler ColorChanged;

        public void ShowPopup()
        {
            ListBox list = new ListBox
            {
                ItemsSource = typeof(Colors).GetProperties().Select(p => (Color)p.GetValue(null)).ToList(),
                ItemTemplate = (DataTemplate)XamlReader.Parse(
                    "<DataTemplate xmlns='http://schemas.microsoft.com/winfx/2006/xaml/presentation'>" +
                    "<Border Width='60' Height='16'><Border.Background><SolidColorBrush Color='{Binding}'/></Border.Background></Border></DataTemplate>"),
            };
            System.Windows.Controls.Primitives.Popup popup = new System.Windows.Controls.Primitives.Popup
            {
                PlacementTarget = this, StaysOpen = false, Height = 300, Child = list, IsOpen = true,
            };
            list.SelectionChanged += (sender, e) =>
            {
                Color = (Color)list.SelectedItem;
                popup.IsOpen = false;
            };
        }
    }
}

namespace DevExpress.Xpf.Ribbon
{
    /// <summary>
    /// Shows the pages of its categories as tabs; SelectedPageName is the name of the page shown (a
    /// name of no page leaves the page shown as it is).
    /// </summary>
    [ContentProperty(nameof(Categories))]
    public class RibbonControl : TabControl
    {
        public static readonly DependencyProperty SelectedPageNameProperty = DependencyProperty.Register(
            nameof(SelectedPageName), typeof(string), typeof(RibbonControl),
            new FrameworkPropertyMetadata(null, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, (d, e) => ((RibbonControl)d).ShowPage((string)e.NewValue)));

        public List<RibbonPageCategoryBase> Categories { get; } = new List<RibbonPageCategoryBase>();

        public string SelectedPageName { get => (string)GetValue(SelectedPageNameProperty); set => SetValue(SelectedPageNameProperty, value); }

        public override void EndInit()
        {
            foreach (RibbonPage page in Categories.SelectMany(category => category.Pages))
            {
                Items.Add(page);
            }
            base.EndInit();
        }

        private void ShowPage(string name)
        {
            RibbonPage page = Items.OfType<RibbonPage>().FirstOrDefault(item => item.Name == name);
            if (page is not null)
            {
                SelectedItem = page;
            }
        }

        protected override void OnSelectionChanged(SelectionChangedEventArgs e)
        {
            base.OnSelectionChanged(e);
            SelectedPageName = (SelectedItem as RibbonPage)?.Name;
        }
    }

    [ContentProperty(nameof(Pages))]
    public class RibbonPageCategoryBase : FrameworkElement
    {
        public List<RibbonPage> Pages { get; } = new List<RibbonPage>();
    }

    public class RibbonDefaultPageCategory : RibbonPageCategoryBase { }

    public class RibbonPage : TabItem
    {
        public object Caption { get => Header; set => Header = value; }
    }
}
