/*
 * Chooses the PIF driver that can read a panel's data block. The choice rests first on the product
 * id, cast to ProductIds, and for some products also on the PIF structure version. Resolve is the
 * only entry point, and PanelInfoDriver calls it once per request before reading any field.
 */
using System;
using Ixdalin.Core.Enumerations;
using Rps.PanelInfoDriver.Interfaces;

namespace Rps.PanelInfoDriver.PifDrivers
{
    public class PifDriverFactory : IPifDriverFactory
    {
        public IPifDriver Resolve(int productId, byte pifStructureVersion)
        {
            var productType = (ProductIds)productId;

            switch (productType)
            {
                case ProductIds.D7412G:
                case ProductIds.D7212G:
                case ProductIds.D7212GV4:
                    return new PifFormat1Driver();

                case ProductIds.D9412:
                case ProductIds.D9412V4:
                    return new PifFormat2Driver();

                // For D9127, structure version 4 selects format 6, and any other version falls
                // back to format 4.
                case ProductIds.D9127:

                    if (pifStructureVersion == 4)
                        return new PifFormat6Driver();

                    return new PifFormat4Driver();

                // Example: D9124 with version 3 gets PifFormat3Driver, version 4 gets format 6,
                // and version 1 or 2 gets format 2.
                case ProductIds.D9124:
                case ProductIds.D9127V2:

                    if (pifStructureVersion == 4)
                        return new PifFormat6Driver();

                    if (pifStructureVersion == 3)
                        return new PifFormat3Driver();

                    return new PifFormat2Driver();

                // PIF format 5 (D9412A, D9412PlusA) has no driver, so these are not supported.
                case ProductIds.D9412A:
                case ProductIds.D9412PlusA:
                // The cast accepts any int, so ids that match no enum member also reach this
                // branch and throw.
                default:
                    throw new NotSupportedException(string.Format("ProductId {0} not supported by this driver", productId));
            }
        }
    }
}
