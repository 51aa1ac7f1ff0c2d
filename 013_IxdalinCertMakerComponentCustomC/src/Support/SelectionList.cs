using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using GalaSoft.MvvmLight;

namespace Ixdalin.CertMakerComponent.CustomControl.Support
{
    /// <summary>An item of a SelectionList: the item and whether it is chosen (the list's check box).</summary>
    public class SelectionItem<T> : ObservableObject
    {
        private bool _isSelected;

        public SelectionItem(T item)
        {
            Item = item;
        }

        public T Item { get; private set; }

        public bool IsSelected
        {
            get { return _isSelected; }
            set { Set(ref _isSelected, value); }
        }
    }

    /// <summary>
    /// Items the user picks from. Any item's selection change is raised as the list's
    /// PropertyChanged("SelectedItems").
    /// </summary>
    public class SelectionList<T> : List<SelectionItem<T>>, INotifyPropertyChanged
    {
        public event PropertyChangedEventHandler PropertyChanged;

        public SelectionList(List<T> items) : base(items.Select(i => new SelectionItem<T>(i)))
        {
            foreach (var item in this)
            {
                item.PropertyChanged += (s, e) => PropertyChanged?.Invoke(this, new PropertyChangedEventArgs("SelectedItems"));
            }
        }

        public void SelectAll()
        {
            ForEach(i => i.IsSelected = true);
        }

        public void UnselectAll()
        {
            ForEach(i => i.IsSelected = false);
        }

        public IEnumerable<T> GetSelectedItems()
        {
            return this.Where(i => i.IsSelected).Select(i => i.Item);
        }
    }
}
