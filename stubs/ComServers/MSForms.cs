// Stand-in for the VBA forms library (Microsoft.Vbe.Interop.Forms): the two by-reference values
// that VBA-era KeyPress/Exit/DblClick handlers of part 005 take as parameters.
namespace Microsoft.Vbe.Interop.Forms
{
    public class ReturnInteger
    {
        public int Value { get; set; }
    }

    public class ReturnBoolean
    {
    }
}
