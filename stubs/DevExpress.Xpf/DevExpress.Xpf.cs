// Stand-in for the DevExpress WPF controls (DevExpress.Xpf.Core, .Grid, .Editors, .Ribbon and the
// SVG images of DevExpress.Utils): the types and members that the Viewer's code and XAML use, built
// on the plain WPF controls. The message-box service shows a WPF message box and the document
// service opens each document in its own window.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using DevExpress.Mvvm;

[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/core", "DevExpress.Xpf.Core")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/grid", "DevExpress.Xpf.Grid")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/editors", "DevExpress.Xpf.Editors")]
[assembly: XmlnsDefinition("http://schemas.devexpress.com/winfx/2008/xaml/ribbon", "DevExpress.Xpf.Ribbon")]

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

    /// <summary>Shows each document's view model in its own window, through DocumentTemplateSelector.</summary>
    public class WindowedDocumentUIService : IDocumentManagerService, IDocumentOwner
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
                _window.Activated += (sender, e) => owner.ActiveDocument = this;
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
                    }
                };
                _window.Closed += (sender, e) => Destroy();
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
        }

        private readonly List<Document> _documents = new List<Document>();
        private IDocument _activeDocument;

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

        protected override void OnValueChanged(double oldValue, double newValue)
        {
            base.OnValueChanged(oldValue, newValue);
            EditValueChanged?.Invoke(this, new EditValueChangedEventArgs());
        }
    }

    /// <summary>A colour editor: ShowPopup opens a list of the named colours to pick from.</summary>
    public class PopupColorEdit : ContentControl
    {
        public static readonly DependencyProperty ColorProperty = DependencyProperty.Register(
            nameof(Color), typeof(Color), typeof(PopupColorEdit),
            new FrameworkPropertyMetadata(Colors.Black, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                (d, e) => ((PopupColorEdit)d).ColorChanged?.Invoke(d, new RoutedEventArgs())));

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
    [ContentProperty(nameof(Categories))]
    public class RibbonControl : Control
    {
        public List<RibbonPageCategoryBase> Categories { get; } = new List<RibbonPageCategoryBase>();
    }

    [ContentProperty(nameof(Pages))]
    public class RibbonPageCategoryBase : FrameworkElement
    {
        public List<RibbonPage> Pages { get; } = new List<RibbonPage>();
    }

    public class RibbonDefaultPageCategory : RibbonPageCategoryBase { }

    public class RibbonPage : FrameworkElement { }
}
