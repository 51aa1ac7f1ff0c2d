using GalaSoft.MvvmLight.Ioc;
using CommonServiceLocator;

namespace Ixdalin.CertMakerComponent.CustomControl.ViewModel
{
    /// <summary>
    /// This class provides an entry point for the bindings to the view models.
    /// <para>
    /// See http://www.galasoft.ch/mvvm
    /// </para>
    /// </summary>
    public class ViewModelLocator
    {
        /// <summary>
        /// Initializes a new instance of the ViewModelLocator class.
        /// </summary>
        public ViewModelLocator()
        {
            // Points ServiceLocator.Current at SimpleIoc.Default, the same container the wizard
            // pages register their validators in.
            ServiceLocator.SetLocatorProvider(() => SimpleIoc.Default);
            // Registered without a factory, so the container builds one shared MainViewModel on
            // first request and returns it afterwards.
            SimpleIoc.Default.Register<MainViewModel>();
        }

        /// <summary>
        /// Gets the Main property.
        /// </summary>
        public MainViewModel Main
        {
            get
            {
                return ServiceLocator.Current.GetInstance<MainViewModel>();
            }
        }

        public static void Cleanup()
        {
        }
    }
}
