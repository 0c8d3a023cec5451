/*
 * Code-behind for a slider with a color picker: it passes trackbar value changes and picked colors
 * to listeners through two events, and highlights the color button on hover.
 */
using System.Windows;
using System.Windows.Controls;
using System;
using DevExpress.Xpf.Editors;
using System.Windows.Input;
using System.Windows.Media;

namespace Viewer.View
{
    /// <summary>
    /// Interaction logic for TrackbarVariableView.xaml
    /// </summary>
    public partial class TrackbarVariableView : UserControl
    {
        public event EventHandler TrackDataUpdated;
        public event EventHandler ColorChanged;

        public TrackbarVariableView()
        {
            InitializeComponent();
        }

        private void Button_MouseEnter(object sender, MouseEventArgs e)
        {
            ColorButton.BorderBrush = new SolidColorBrush(Colors.CornflowerBlue);
        }

        private void Button_MouseLeave(object sender, MouseEventArgs e)
        {
            ColorButton.BorderBrush = new SolidColorBrush(Colors.White);
        }

        private void TrackBarEdit_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // The editor's own event args are forwarded, so subscribers can cast e to read the old
            // and new values.
            this.TrackDataUpdated?.Invoke(this, e);
        }

        private void ColorButton_Click(object sender, RoutedEventArgs e)
        {
            colorEdit.ShowPopup();
        }

        private void ColorEdit_ColorChanged(object sender, RoutedEventArgs e)
        {
            // The button shows the picked color before listeners are told, so it already matches
            // when they react.
            ColorButton.Background = new SolidColorBrush(colorEdit.Color);
            ColorChanged?.Invoke(this, e);
        }
    }
}
