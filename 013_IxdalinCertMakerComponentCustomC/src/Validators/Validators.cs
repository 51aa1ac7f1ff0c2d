using System;
using System.Linq;
using FluentValidation;
using FluentValidation.Results;
using GalaSoft.MvvmLight.Ioc;
using Ixdalin.CertMakerComponent.CustomControl.ViewModel;

namespace Ixdalin.CertMakerComponent.CustomControl.Validators
{
    /// <summary>
    /// The validator of a page, by the page's type: the IValidator&lt;page&gt; the page registered in
    /// SimpleIoc.Default.
    /// </summary>
    public class ValidatorFactory : ValidatorFactoryBase
    {
        public override IValidator CreateInstance(Type validatorType)
        {
            return (IValidator)SimpleIoc.Default.GetInstance(validatorType);
        }
    }

    public static class ValidatorExtensions
    {
        /// <summary>Validates a page through its validator when only the non-generic IValidator is at hand.</summary>
        public static ValidationResult Validate(this IValidator validator, object instance)
        {
            return validator.Validate(new ValidationContext<object>(instance));
        }
    }

    /// <summary>At least one connection enabled, and each enabled connection has what it needs.</summary>
    public class ConnectionsValidator : AbstractValidator<RapConnectionsViewModel>
    {
        public ConnectionsValidator()
        {
            RuleFor(p => p.EnabledConnectionsCount).NotEqual("0").WithMessage("Enable at least one connection");
            RuleFor(p => p.IsNetworkConnectionEnabled).Must((p, on) => !on || p.IsNetworkConnectionReady)
                .WithMessage("The network connection lacks information");
            RuleFor(p => p.IsWylessConnectionEnabled).Must((p, on) => !on || p.IsWylessConnectionReady)
                .WithMessage("The cellular connection lacks information");
            RuleFor(p => p.IsCloudConnectionEnabled).Must((p, on) => !on || p.IsCloudConnectionReady)
                .WithMessage("The cloud connection lacks information");
        }
    }

    public class RemoteEnabledUsersValidator : AbstractValidator<RapUsersViewModel>
    {
        public RemoteEnabledUsersValidator()
        {
            RuleFor(p => p.PotentialUsersList).Must(users => users.GetSelectedItems().Any())
                .WithMessage("Select at least one user");
        }
    }

    /// <summary>The same range the builder accepts (001's CertificateParametersValidator).</summary>
    public class DateRangeValidator : AbstractValidator<RapDateRangeViewModel>
    {
        public DateRangeValidator()
        {
            RuleFor(p => p.ExpirationDate).GreaterThan(p => p.EffectiveDate)
                .WithMessage("The expiration date must be after the effective date");
        }
    }
}
