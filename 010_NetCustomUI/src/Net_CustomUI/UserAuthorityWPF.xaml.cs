/*
 * WPF user control for editing a grid of UserAuthority rows. It sets itself as its own
 * DataContext, so bindings can reach its OKCommand and its AuthorityLevels list of 0 to 15.
 * Running OKCommand does nothing but raise OnOKEvent. Edits in the column at display index 2 must
 * be whole numbers from 0 to 14, and any other value cancels the edit. The cell helpers walk the
 * visual tree, so that on load the third cell of the first row can take focus.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Collections.ObjectModel;

namespace Net_CustomUI
{
    /// <summary>
    /// One grid row: an id, a name, a level and an enabled flag.
    /// </summary>
    public class UserAuthority
    {
        public int ID { get; set; }
        public string AuthorityName { get; set; }
        public int AuthorityLevel { get; set; }
        public bool IsEnabled {get;set;}
        
    }
    /// <summary>
    /// Interaction logic for UserAuthorityWPF.xaml
    /// </summary>
    public partial class UserAuthorityWPF :UserControl
    {
        /// <summary>
        /// Raised with no arguments when OKCommand runs; with no subscriber, nothing happens.
        /// </summary>
        public event OKHandler OnOKEvent;
       
       
       public delegate void OKHandler();
        public ObservableCollection<int> AuthorityLevels { get; set; }

        private SimpleDelegateCommand okCommand;

        public SimpleDelegateCommand OKCommand
        {
            get { return okCommand; }
        }

        /// <summary>
        /// ICommand that forwards Execute to the given delegate. CanExecute is always true and
        /// CanExecuteChanged is never raised in this class, so a bound control is never disabled by
        /// it.
        /// </summary>
        public class SimpleDelegateCommand : ICommand
        {
            private Action<object> _executeDelegate;

            public SimpleDelegateCommand(Action<object> executeDelegate)
            {
                this._executeDelegate = executeDelegate;
            }

            #region ICommand Members

            public void Execute(object parameter)
            {
                this._executeDelegate(parameter);
            }

            public bool CanExecute(object parameter)
            {
                return true;
            }

            public event EventHandler CanExecuteChanged;
            
            /// <summary>
            /// Plain settable values that nothing in this class reads.
            /// </summary>
            public Key GestureKey { get; set; }

            public ModifierKeys GestureModifier { get; set; }

            public MouseAction MouseGesture { get; set; }

            #endregion
        }

         public UserAuthorityWPF()
        {
            InitializeComponent();

            // The command parameter is passed on as the sender argument.
            this.okCommand = new SimpleDelegateCommand((x) => btnOK_Click(x));

            // Bindings resolve against the control itself.
            this.DataContext = this;
          
            AuthorityLevels = new ObservableCollection<int>();

            #region Prepare Authority Levels Combox List Items

            // Sixteen values, 0 through 15.
            for (Int32 iLevel = 0; iLevel <= 15; iLevel++)
            {
                AuthorityLevels.Add(iLevel);
            }
            #endregion
        }

        #region ALL EVENT HANDLERS

        private void btnOK_Click(object sender)
        {
            if (OnOKEvent != null)
            {
                OnOKEvent();
            }
        }


        /// <summary>
        /// Focuses a clicked cell that is editable and not already being edited, and also selects
        /// it when the grid selects by cell.
        /// </summary>
        private void DataGridCell_PreviewMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            DataGridCell cell = sender as DataGridCell;

            if (cell != null && !cell.IsEditing && !cell.IsReadOnly)
            {
                if (!cell.IsFocused)
                {
                    cell.Focus();
                }
                if (dgUserAuthority != null)
                {
                    if (dgUserAuthority.SelectionUnit == DataGridSelectionUnit.Cell)
                    {
                        cell.IsSelected = true;
                    }
                }
            }
        }

        /// <summary>
        /// Depth-first search: each child is tested, then its subtree, before the next sibling, so
        /// the first match in that order is returned, or null if there is none.
        /// </summary>
        private T GetFirstChildByType<T>(DependencyObject prop) where T : DependencyObject
        {
            for (int i = 0; i < VisualTreeHelper.GetChildrenCount(prop); i++)
            {
                DependencyObject child = VisualTreeHelper.GetChild(prop, i);

                if (child == null)
                {
                    continue;
                }

                T castedProp = child as T;
                if (castedProp != null)
                {
                    return castedProp;
                }

                castedProp = GetFirstChildByType<T>(child);

                if (castedProp != null)
                {
                    return castedProp;
                }
            }

            return null;
        }

        /// <summary>
        /// Set while the check below runs, so a nested CellEditEnding during CancelEdit is ignored.
        /// </summary>
        bool isEditCommit = false;

        private void dgUserAuthority_CellEditEnding(object sender, DataGridCellEditEndingEventArgs e)
        {
            // Only the column at display index 2 is checked, and its cell content must be a
            // TextBox. For example "7" passes, while "15", "-1" or "abc" show the message and
            // cancel the edit.
            if (e.Column.DisplayIndex == 2 && !isEditCommit)
            {
                isEditCommit = true;
                FrameworkElement element = e.Column.GetCellContent(e.Row);
                TextBox textBox = element as TextBox;

                System.Int32 iEditValue;

                if (System.Int32.TryParse(textBox.Text, out iEditValue))
                {
                    if (iEditValue < 0 || iEditValue > 14)
                    {
                        MessageBox.Show("Please enter Area Authority level between 0 to 14.", "Area Authority", MessageBoxButton.OK, MessageBoxImage.Information);
                        e.Cancel = true;
                        (sender as DataGrid).CancelEdit(DataGridEditingUnit.Cell);
                    }
                }
                else
                {
                    MessageBox.Show("Please enter Area Authority level between 0 to 14.", "Area Authority", MessageBoxButton.OK, MessageBoxImage.Information);
                    e.Cancel = true;
                    (sender as DataGrid).CancelEdit(DataGridEditingUnit.Cell);
                }

                isEditCommit = false;
            }
        }

        /// <summary>
        /// Gets the cell at a column index within a row container, or null when the row is null or
        /// has no cells presenter.
        /// </summary>
        public static DataGridCell GetCell(DataGrid dataGrid, DataGridRow rowContainer, int column)
        {
            if (rowContainer != null)
            {
                System.Windows.Controls.Primitives.DataGridCellsPresenter presenter = FindVisualChild<System.Windows.Controls.Primitives.DataGridCellsPresenter>(rowContainer);
                if (presenter == null)
                {
                    // In Loaded DataGridCellsPresenter Generated   
                    rowContainer.ApplyTemplate();
                    presenter = FindVisualChild<System.Windows.Controls.Primitives.DataGridCellsPresenter>(rowContainer);
                }
                if (presenter != null)
                {
                    DataGridCell cell = presenter.ItemContainerGenerator.ContainerFromIndex(column) as DataGridCell;
                    if (cell == null)
                    {
                        // row is virtualized, scroll into view and try again  
                        dataGrid.ScrollIntoView(rowContainer, dataGrid.Columns[column]);
                        cell = presenter.ItemContainerGenerator.ContainerFromIndex(column) as DataGridCell;
                    }
                    return cell;
                }
            }
            return null;
        }


        /// <summary>
        /// Searches in the same depth-first order as GetFirstChildByType and returns the first T
        /// found.
        /// </summary>
        public static T FindVisualChild<T>(DependencyObject obj) where T : DependencyObject
        {
            for (int i = 0; i < VisualTreeHelper.GetChildrenCount(obj); i++)
            {
                DependencyObject child = VisualTreeHelper.GetChild(obj, i);
                if (child != null && child is T)
                    return (T)child;
                else
                {
                    T childOfChild = FindVisualChild<T>(child);
                    if (childOfChild != null)
                        return childOfChild;
                }
            }
            return null;
        }

        /// <summary>
        /// Once the control is loaded, focuses the first row's cell at column index 2. This needs
        /// at least one item and two columns, and nothing is focused if the row container has not
        /// been generated yet.
        /// </summary>
        private void UserControl_Loaded_1(object sender, RoutedEventArgs e)
        {
            if (dgUserAuthority.Items != null && dgUserAuthority.Items.Count > 0 &&
                   dgUserAuthority.Columns != null && dgUserAuthority.Columns.Count > 1)
            {
                DataGridRow row = dgUserAuthority.ItemContainerGenerator.ContainerFromIndex(0) as DataGridRow;

                if (row != null)
                {
                    DataGridCell cell = GetCell(dgUserAuthority, row, 2);

                    if (cell != null)
                    {
                        cell.Focus();
                    }
                }
            }
        }

        #endregion

   
    }
}
