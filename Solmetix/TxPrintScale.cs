/*
 * Declares three int-backed scaling choices, with a fixed GUID identifying the enum to COM.
 */
namespace Solmetix
{
    using System;
    using System.Runtime.InteropServices;

    [Guid("61AAF44B-BF44-4615-9E8D-4295E8B24A06")]
    public enum TxPrintScale : int
    {
        /// <summary>
        /// An unset field of this enum defaults to this zero member.
        /// </summary>
        poNone = 0,
        poProportional = 1,
        poPrintToFit = 2,
    }
}
