using Xunit;

public unsafe class ModuleTests
{
    private static int Compare(System.Func<System.IntPtr, System.IntPtr, int> f, double ax, double ay, double bx, double by)
    {
        point_t a = new point_t { x = ax, y = ay }, b = new point_t { x = bx, y = by };
        return f((System.IntPtr)(&a), (System.IntPtr)(&b));
    }

    [Fact]
    public void PointsCompareByYWithinTolerance_ThenByX()
    {
        System.Func<System.IntPtr, System.IntPtr, int> gt = (p, q) => Module._greater_than((point_t*)p, (point_t*)q);
        System.Func<System.IntPtr, System.IntPtr, int> ge = (p, q) => Module._greater_than_equal_to((point_t*)p, (point_t*)q);
        System.Func<System.IntPtr, System.IntPtr, int> lt = (p, q) => Module._less_than((point_t*)p, (point_t*)q);
        System.Func<System.IntPtr, System.IntPtr, int> eq = (p, q) => Module._equal_to((point_t*)p, (point_t*)q);
        // y differs by less than 1e-7: x decides.
        Assert.Equal(1, Compare(gt, 1, 2, 0, 2.00000005));
        Assert.Equal(0, Compare(lt, 1, 2, 0, 2.00000005));
        // y differs by more: y decides whatever x is.
        Assert.Equal(0, Compare(gt, 5, 2, 0, 2.001));
        Assert.Equal(1, Compare(lt, 5, 2, 0, 2.001));
        // equal x: greater-or-equal, not greater.
        Assert.Equal(1, Compare(ge, 3, 2, 3, 2));
        Assert.Equal(0, Compare(gt, 3, 2, 3, 2));
        // equality is within 1e-7 in both coordinates.
        Assert.Equal(1, Compare(eq, 1, 2, 1.00000005, 1.99999995));
        Assert.Equal(0, Compare(eq, 1, 2, 1.001, 2));
    }

    [Fact]
    public void LogStarCountsRepeatedBase2Logarithms()
    {
        Assert.Equal(4, Module.math_logstar_n(65536)); // 65536 -> 16 -> 4 -> 2 -> 1 -> 0
        Assert.Equal(2, Module.math_logstar_n(5));     // 5 -> 2.32 -> 1.22 -> 0.28
        Assert.Equal(-1, Module.math_logstar_n(0));
        Assert.Equal(3.0, Module.log2(8.0), 12);
    }

    [Fact]
    public void MathNDividesByTheRepeatedLogarithmAndRoundsUp()
    {
        Assert.Equal(4, Module.math_N(10, 1)); // ceil(10 / log2 10) = ceil(3.01)
        Assert.Equal(8, Module.math_N(16, 2)); // 16 / log2(log2 16) = 16 / 2
        Assert.Equal(1, Module.math_N(10, 0)); // no logarithm: ceil(10 / 10)
    }

    [Fact]
    public void PolyhedronKeepsVerticesCountAndPositionWithItsNegation()
    {
        double[] points = { 1, 2, 3, 4, 5, 6 };
        polyhedron* poly = (polyhedron*)System.Runtime.InteropServices.Marshal.AllocHGlobal(sizeof(polyhedron));
        fixed (double* pts = points)
        {
            Module.init_polyhedron(poly, pts, 2, 10, 20, 30);
        }
        Module.move_polyhedron(poly, 1, -2, 0.5);
        Assert.Equal(new[] { 1.0, 2, 3, 4, 5, 6 }, new[] { poly->data[0], poly->data[1], poly->data[2], poly->data[3], poly->data[4], poly->data[5] });
        Assert.Equal(2, ((int*)poly)[6156]);
        Assert.Equal(new[] { 11.0, 18, 30.5, -11, -18, -30.5 },
            new[] { poly->data[3079], poly->data[3080], poly->data[3081], poly->data[3082], poly->data[3083], poly->data[3084] });
        System.Runtime.InteropServices.Marshal.FreeHGlobal((System.IntPtr)poly);
    }

    [Fact]
    public void SupportMappingPicksTheFarthestVertexAndKeepsTheFirstOnTies()
    {
        vertex_t* v = stackalloc vertex_t[3];
        v[0] = new vertex_t { X = 0, Y = 0, Z = 0 };
        v[1] = new vertex_t { X = 1, Y = 2, Z = 3 };
        v[2] = new vertex_t { X = 3, Y = 2, Z = 1 };
        double* d = stackalloc double[3];
        double* s = stackalloc double[3];
        int i;
        d[0] = 1; d[1] = 0; d[2] = 0;
        Assert.Equal(3.0, Module.Hp(v, 3, d, s, &i));
        Assert.Equal(2, i);
        Assert.Equal(new[] { 3.0, 2, 1 }, new[] { s[0], s[1], s[2] });
        d[0] = 0; d[1] = 1; // vertices 1 and 2 tie at 2
        Assert.Equal(2.0, Module.Hp(v, 3, d, s, &i));
        Assert.Equal(1, i);
    }
}
