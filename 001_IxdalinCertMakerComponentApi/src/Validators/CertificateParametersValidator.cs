using FluentValidation;

namespace Ixdalin.CertMakerComponent.Api.Validators
{
    /// <summary>A profile needs its type, a date range that ends after it starts, and a connection.</summary>
    public class CertificateParametersValidator : AbstractValidator<CertificateParameters>
    {
        public CertificateParametersValidator()
        {
            RuleFor(p => p.CertificateType).NotEmpty();
            RuleFor(p => p.ExpirationDate).GreaterThan(p => p.EffectiveDate);
            RuleFor(p => p.EnableNetworkConnection)
                .Must((p, network) => network || p.EnableWylessConnection || p.EnableCloudConnection)
                .WithMessage("At least one connection must be enabled");
        }
    }
}
