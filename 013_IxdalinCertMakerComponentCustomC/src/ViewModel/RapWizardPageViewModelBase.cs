using System.Collections.Generic;
using GalaSoft.MvvmLight;
using GalaSoft.MvvmLight.Command;

namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    /// <summary>
    /// A page of the profile wizard: its header, which navigation buttons it shows and allows, and
    /// the commands the wizard runs when the page opens (InitializeCommand) and when it is left with
    /// Next or Finish (CommitCommand). Pages is the wizard's page list the page belongs to.
    /// </summary>
    public abstract class RapWizardPageViewModelBase : ViewModelBase
    {
        private string _header;
        private bool _showBack, _showNext, _showCancel, _allowBack, _allowNext, _allowCancel, _allowFinish, _isFinishPage;

        protected RapWizardPageViewModelBase(IList<object> pages)
        {
            Pages = pages;
        }

        public IList<object> Pages { get; private set; }

        public string Header { get { return _header; } set { Set(ref _header, value); } }
        public bool ShowBack { get { return _showBack; } set { Set(ref _showBack, value); } }
        public bool ShowNext { get { return _showNext; } set { Set(ref _showNext, value); } }
        public bool ShowCancel { get { return _showCancel; } set { Set(ref _showCancel, value); } }
        public bool AllowBack { get { return _allowBack; } set { Set(ref _allowBack, value); } }
        public bool AllowNext { get { return _allowNext; } set { Set(ref _allowNext, value); } }
        public bool AllowCancel { get { return _allowCancel; } set { Set(ref _allowCancel, value); } }
        public bool AllowFinish { get { return _allowFinish; } set { Set(ref _allowFinish, value); } }
        public bool IsFinishPage { get { return _isFinishPage; } set { Set(ref _isFinishPage, value); } }

        public RelayCommand CommitCommand { get; set; }

        public RelayCommand InitializeCommand { get; set; }

        protected void NotifyOfPropertyChanged(string propertyName)
        {
            RaisePropertyChanged(propertyName);
        }

        /// <summary>A page coming into view shows its current values: every binding is refreshed.</summary>
        protected void OnPageStartUp()
        {
            NotifyOfPropertyChanged(string.Empty);
        }
    }
}
