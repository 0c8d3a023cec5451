/*
 * Models one selectable row of a quick-add form: a list of named, indexed items with check states,
 * plus flags saying whether the row is an axis and whether that axis already exists. The three
 * static factories fill the private constructor's arguments for each kind of row. Checking or
 * unchecking an item notifies its owning row, which forwards the change to the parent
 * QuickAddViewModel through QuickViewStateChanged. Deleting an axis row also goes through the
 * parent, which decides through DeleteAxisAvailable whether deletion is offered.
 */
using Viewer.Generic;
using System.Collections.ObjectModel;
using System;
using System.Collections.Generic;
using static Viewer.ViewModel.QuickAddDataSourceRowViewModel;

namespace Viewer.ViewModel
{
    internal class QuickAddDataSourceRowViewModel : ViewModelBase
    {
        /// <summary>
        /// Parent form. It may be null, in which case state-change notices and deletion do nothing
        /// and ShowClose stays false.
        /// </summary>
        readonly QuickAddViewModel? _quickAddViewModel;
        private ObservableCollection<ItemViewModel> _itemNamesAndStates;
        /// <summary>
        /// Passed back to the parent with every deletion request and availability check, so the
        /// parent can tell dependent rows from independent ones.
        /// </summary>
        public bool IsDependent { get; private set; }

        public ObservableCollection<ItemViewModel> ItemNamesAndStates
        {
            get 
            {
                return _itemNamesAndStates;
            }
            set 
            {
                _itemNamesAndStates = value;
                RaisePropertyChanged(nameof(ItemNamesAndStates));
            }
        }

        private bool _allowsMultipleSelection;
        public bool AllowsMultipleSelection
        {
            get
            {
                return _allowsMultipleSelection;
            }
            set
            {
                // Trimming happens only on a real change from true to false, so a row built as
                // single-selection is never trimmed; it starts with at most one ticked item
                // anyway.
                if(_allowsMultipleSelection != value)
                {
                    _allowsMultipleSelection = value;
                    // A single-selection row keeps only its first ticked source.
                    if (!value)
                    {
                        // ToList takes a snapshot before unticking, because each IsChecked change
                        // fires owner notifications. For example, with items 0, 2 and 3 ticked,
                        // items 2 and 3 are cleared and 0 stays.
                        foreach (var item in _itemNamesAndStates.Where(item => item.IsChecked).Skip(1).ToList())
                            item.IsChecked = false;
                    }
                    RaisePropertyChanged(nameof(AllowsMultipleSelection));
                }
            }
        }

        public bool IsAxis { get; private set; }
        public bool IsExistingAxis { get; private set; }
        /// <summary>
        /// Set only by CreateExistingAxisRow; null for new-axis and non-axis rows.
        /// </summary>
        public int? ExistingPrimaryAxisKey { get; private set; }
        public string? ExistingAxisName { get; private set; }

        private string? _name;
        public string? Name
        {
            get
            {
                return _name;
            }
            set
            {
                if( _name != value)
                {
                    _name = value;
                    RaisePropertyChanged(nameof(Name));
                }
            }
        }

        public bool ShowClose
        {
            // True only for a new axis row (not an existing one) whose parent currently allows
            // deleting it.
            get { return IsExistingAxis == false && IsAxis == true && _quickAddViewModel != null && _quickAddViewModel.DeleteAxisAvailable(this, IsDependent);  }
        }

        /// <summary>
        /// Shared setup for the factory constructor; it gives the item collection an initial empty
        /// value.
        /// </summary>
        private QuickAddDataSourceRowViewModel()
        {
            _itemNamesAndStates = new ObservableCollection<ItemViewModel>();
            // The property is static, so every row built replaces it. Items built by a row report
            // through that row's owner; other items use the most recently constructed row's owner.
            ItemViewModel.QuickAddVariableRowViewModel = this;
        }

        /// <summary>
        /// The parent is assigned before the items are built, so the initial tick at the next step
        /// already reaches QuickViewStateChanged during construction.
        /// </summary>
        private QuickAddDataSourceRowViewModel(QuickAddViewModel? quickAddViewModel, bool isDependent, Dictionary<int, string> indexNamePairs, bool allowsMultipleSelection, bool isAxis, bool isExistingAxis,
            int? existingAxisKey, string? existingAxisName, int? initiallyCheckedDataSource) : this()
        {
            _quickAddViewModel = quickAddViewModel;
            IsDependent = isDependent;

            foreach (var kvp in indexNamePairs)
            {
                // Items are created unchecked with OwnerRow set, so their later changes reach this
                // row rather than the static fallback. Each dictionary key becomes the item's
                // Index.
                _itemNamesAndStates.Add(new ItemViewModel(kvp.Value, kvp.Key, false) { OwnerRow = this });
            }

            if (_itemNamesAndStates.Count > 0)
            {
                // initiallyCheckedDataSource is a position in the collection, not a dictionary
                // key. With pairs {5:"A", 9:"B"} and the value 1, the item at position 1 is
                // ticked. A position past the end throws, and an empty dictionary ticks nothing.
                _itemNamesAndStates[initiallyCheckedDataSource == null ? 0 : initiallyCheckedDataSource.Value].IsChecked = true;
            }

            AllowsMultipleSelection = allowsMultipleSelection;
            IsAxis = isAxis;
            IsExistingAxis = isExistingAxis;
            ExistingPrimaryAxisKey = existingAxisKey;
            Name = existingAxisName;
        }

        /// <summary>
        /// Builds an axis row that can be deleted and has no name. The first item is ticked unless
        /// another position is given.
        /// </summary>
        internal static QuickAddDataSourceRowViewModel CreateNewAxisRow(QuickAddViewModel? quickAddViewModel, bool isDependent, Dictionary<int, string> indexNamePairs, bool allowsMultipleSelection,
            int? initiallyCheckedDataSource = null)
        {
            return new QuickAddDataSourceRowViewModel(quickAddViewModel, isDependent, indexNamePairs, allowsMultipleSelection, true, false, null, null, initiallyCheckedDataSource);
        }

        /// <summary>
        /// Builds an axis row that cannot be closed; its key and name come from the existing axis,
        /// and the first item is ticked.
        /// </summary>
        internal static QuickAddDataSourceRowViewModel CreateExistingAxisRow(QuickAddViewModel? quickAddViewModel, bool isDependent, Dictionary<int, string> indexNamePairs, bool allowsMultipleSelection,
            int existingAxisKey, string existingAxisName)
        {
            return new QuickAddDataSourceRowViewModel(quickAddViewModel, isDependent, indexNamePairs, allowsMultipleSelection, true, true, existingAxisKey, existingAxisName, null);
        }

        /// <summary>
        /// Builds a single-selection row that is not an axis, so ShowClose is always false for it.
        /// The first item is ticked.
        /// </summary>
        internal static QuickAddDataSourceRowViewModel CreateNonAxisRow(QuickAddViewModel? quickAddViewModel, bool isDependent, Dictionary<int, string> indexNamePairs)
        {
            return new QuickAddDataSourceRowViewModel(quickAddViewModel, isDependent, indexNamePairs, false, false, false, null, null, null);
        }

        private RelayCommand? _deleteAxis;
        public RelayCommand DeleteAxis
        {
            get
            {
                if (_deleteAxis == null)
                {
                    // The command is created on first access and reused after that.
                    _deleteAxis = new RelayCommand(DeleteAxisExecute, DeleteAxisCanExecute);
                }

                return _deleteAxis;
            }
        }

        public void DeleteAxisExecute()
        {
            _quickAddViewModel?.DeleteAxis(this, IsDependent);
        }

        /// <summary>
        /// Raising ShowClose here refreshes the close button's visibility each time the command's
        /// availability is evaluated, because both depend on DeleteAxisAvailable.
        /// </summary>
        public bool DeleteAxisCanExecute()
        {
            RaisePropertyChanged(nameof(ShowClose));
            return _quickAddViewModel != null && _quickAddViewModel.DeleteAxisAvailable(this, IsDependent);
        }

        private void ItemStateChanged()
        {
            _quickAddViewModel?.QuickViewStateChanged();
        }

        /// <summary>
        /// A single selectable entry in a row. Index is the key the entry was built from.
        /// </summary>
        internal class ItemViewModel : ViewModelBase
        {
            private bool _isChecked;
            private bool _isEnabled;
            private bool _isInvalid;

            public ItemViewModel(string name, int index, bool isChecked)
            {
                Name = name;
                Index = index;
                _isChecked = isChecked;
                _isEnabled = true;
            }

            public static QuickAddDataSourceRowViewModel? QuickAddVariableRowViewModel { get; set; }
            internal QuickAddDataSourceRowViewModel? OwnerRow { get; set; }
            public string Name { get; set; }
            public int Index { get; set; }

            /// <summary>
            /// Only a real change raises the notification and tells the owner row. When OwnerRow is
            /// unset, the static row is used; if both are null, nothing is forwarded.
            /// </summary>
            public bool IsChecked
            {
                get
                {
                    return _isChecked;
                }
                set
                {
                    if (_isChecked != value)
                    {
                        _isChecked = value;
                        RaisePropertyChanged(nameof(IsChecked));
                        (OwnerRow ?? QuickAddVariableRowViewModel)?.ItemStateChanged();
                    }
                }
            }

            public bool IsEnabled
            {
                get
                {
                    return _isEnabled;
                }
                set
                {
                    if (_isEnabled != value)
                    {
                        _isEnabled = value;
                        RaisePropertyChanged(nameof(IsEnabled));
                    }
                }
            }

            /// <summary>
            /// Only raises a change notification. Nothing in this class sets this flag to true.
            /// </summary>
            public bool IsInvalid
            {
                get
                {
                    return _isInvalid;
                }
                set
                {
                    if (_isInvalid != value)
                    {
                        _isInvalid = value;
                        RaisePropertyChanged(nameof(IsInvalid));
                    }
                }
            }
        }
    }
}
