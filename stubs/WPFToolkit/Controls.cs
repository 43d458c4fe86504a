// Stand-in for the WPF Toolkit assembly (WPFToolkit.dll), which no package registry serves: the
// Microsoft.Windows.Controls types that TimeCardSummaryView uses, on the DataGrid and Calendar
// that WPF 4 itself holds. It exists so the XAML compiles; WPF does not run under Mono.
using System;

namespace Microsoft.Windows.Controls
{
    public class DataGrid : System.Windows.Controls.DataGrid
    {
        public new event EventHandler<DataGridBeginningEditEventArgs> BeginningEdit;
        public new event EventHandler<DataGridCellEditEndingEventArgs> CellEditEnding;

        public DataGrid()
        {
            // Unlike the toolkit grid, which raises these events itself, this one relays WPF 4's
            // events in wrapped arguments whose Cancel writes through to the inner ones.
            base.BeginningEdit += (s, e) => BeginningEdit?.Invoke(this, new DataGridBeginningEditEventArgs(e));
            base.CellEditEnding += (s, e) => CellEditEnding?.Invoke(this, new DataGridCellEditEndingEventArgs(e));
        }
    }

    public class DataGridBeginningEditEventArgs : EventArgs
    {
        readonly System.Windows.Controls.DataGridBeginningEditEventArgs inner;
        /// <summary>
        /// Lacks the toolkit's EditingEventArgs property.
        /// </summary>
        public DataGridBeginningEditEventArgs(System.Windows.Controls.DataGridBeginningEditEventArgs e) { inner = e; }
        public System.Windows.Controls.DataGridRow Row => inner.Row;
        public System.Windows.Controls.DataGridColumn Column => inner.Column;
        public bool Cancel { get => inner.Cancel; set => inner.Cancel = value; }
    }

    public class DataGridCellEditEndingEventArgs : EventArgs
    {
        readonly System.Windows.Controls.DataGridCellEditEndingEventArgs inner;
        /// <summary>
        /// Lacks the toolkit's EditAction property.
        /// </summary>
        public DataGridCellEditEndingEventArgs(System.Windows.Controls.DataGridCellEditEndingEventArgs e) { inner = e; }
        public System.Windows.Controls.DataGridRow Row => inner.Row;
        public System.Windows.Controls.DataGridColumn Column => inner.Column;
        public System.Windows.FrameworkElement EditingElement => inner.EditingElement;
        public bool Cancel { get => inner.Cancel; set => inner.Cancel = value; }
    }

    public class DataGridTemplateColumn : System.Windows.Controls.DataGridTemplateColumn { }
    public class DataGridComboBoxColumn : System.Windows.Controls.DataGridComboBoxColumn { }
    public class DataGridTextColumn : System.Windows.Controls.DataGridTextColumn { }
    public class DataGridCheckBoxColumn : System.Windows.Controls.DataGridCheckBoxColumn { }
    public class Calendar : System.Windows.Controls.Calendar { }
}
