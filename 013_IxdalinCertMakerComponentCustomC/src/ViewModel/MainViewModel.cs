using GalaSoft.MvvmLight;

namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    /// <summary>The view model ViewModelLocator hands out as Main.</summary>
    public class MainViewModel : ViewModelBase
    {
    }
}
