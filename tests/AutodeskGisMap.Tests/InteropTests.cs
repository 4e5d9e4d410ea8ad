/*
 * Checks the Interop helpers that turn native result codes into managed exceptions. Each typed
 * check passes its one success value silently and throws its own exception type for any other
 * value, with that value as the exception's code. The generic checks throw
 * InvalidOperationException for a nonzero code or false, and NullReferenceException for a zero
 * pointer or a null reference. The assembly attribute below turns off parallel runs for every test
 * in the assembly.
 */
using System;
using Autodesk.Gis.Map;
using Xunit;

// The engine stand-in's state table is shared by every test: none run in parallel.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

public class InteropTests
{
    /// <summary>
    /// For each code, check must throw exactly T, and the code read back through the selector must
    /// equal the value passed in.
    /// </summary>
    static void Throws<T>(Action<int> check, Func<T, int> code, params int[] codes) where T : Exception
    {
        foreach (int c in codes) Assert.Equal(c, code(Assert.Throws<T>(() => check(c))));
    }

    [Fact]
    public void SuccessCodesPass()
    {
        Interop.CheckMapError(0);
        Interop.CheckImportExportError(1);
        Interop.CheckFeatureClassError(1);
        // The success value differs between checks: 0 for map errors, 1 for import/export and
        // feature class errors, and 5100 for topology and plot set errors.
        Interop.CheckTopologyError(5100);
        Interop.CheckPlotSetError(5100);
        Interop.Check(0);
        Interop.CheckBool(true);
        Interop.CheckBoolean(true);
        Interop.CheckNull(new IntPtr(1));
        Interop.CheckNull(new object());
    }

    [Fact]
    public void OtherCodesThrowTheirExceptionWithTheCode()
    {
        Throws<MapException>(Interop.CheckMapError, e => e.ErrorCode, 1, -1, 5100);
        Throws<MapImportExportException>(Interop.CheckImportExportError, e => e.ErrorCode, 0, 2, -1);
        Throws<MapFeatureClassException>(Interop.CheckFeatureClassError, e => e.ErrorCode, 0, 2, -1);
        // The failing codes 5099 and 5101 sit right next to 5100, which shows that success is that
        // exact value and not a range.
        Throws<MapTopologyException>(Interop.CheckTopologyError, e => e.AdsErrorCode, 0, 1, 5101);
        Throws<MapPlotSetException>(Interop.CheckPlotSetError, e => e.AdsErrorCode, 0, 1, 5099);
    }

    [Fact]
    public void FailedChecksThrow()
    {
        // Check treats 0 as success, so any other value, such as 3, throws.
        Assert.Throws<InvalidOperationException>(() => Interop.Check(3));
        Assert.Throws<InvalidOperationException>(() => Interop.CheckBool(false));
        Assert.Throws<InvalidOperationException>(() => Interop.CheckBoolean(false));
        // CheckNull accepts both pointers and references, and treats IntPtr.Zero like null.
        Assert.Throws<NullReferenceException>(() => Interop.CheckNull(IntPtr.Zero));
        Assert.Throws<NullReferenceException>(() => Interop.CheckNull(null));
    }
}
