/*
 * Counts how many of the given flags are true, and returns zero instead of throwing when the
 * argument array itself is null.
 */
using System;
using System.Linq;
using System.Windows;

namespace Ixdalin.CertMakerComponent.CustomControl.Support
{
    public class SupportUtilities
    {
        public static int CountTrue(params bool[] args)
        {
            try
            {
                return args.Count(t => t);
            }
            catch (ArgumentNullException)
            {
                return 0;
            }
        }
    }
}
