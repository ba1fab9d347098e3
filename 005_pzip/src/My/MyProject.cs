using Microsoft.VisualBasic.Devices;

namespace pzip.My
{
    /// <summary>
    /// The computer object of the Visual Basic run-time, whose FileSystem Module1 uses.
    /// </summary>
    internal static class MyProject
    {
        internal static readonly Computer Computer = new Computer();
    }
}
