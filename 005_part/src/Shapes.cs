using System.Runtime.InteropServices;

// The structures and counters that Module's code reads, laid out as its byte offsets say
// (32-bit links are stored as int).

/// <summary>A point of the triangulation: x at byte 0, y at byte 8.</summary>
[StructLayout(LayoutKind.Sequential)]
internal struct point_t
{
    public double x;
    public double y;
}

/// <summary>A node of the scan-beam tree: y at byte 0, links to the less and more subtrees at 8 and 12.</summary>
[StructLayout(LayoutKind.Explicit, Size = 16)]
internal struct sbt_t_shape
{
    [FieldOffset(0)] public double y;
    [FieldOffset(8)] public int less;
    [FieldOffset(12)] public int more;
}

/// <summary>A polygon node of the output list: its active vertex count at byte 0, the next node at byte 16.</summary>
[StructLayout(LayoutKind.Explicit, Size = 20)]
internal struct p_shape
{
    [FieldOffset(0)] public int active;
    [FieldOffset(16)] public int next;
}

/// <summary>A vertex: x, y and z doubles, 24 bytes.</summary>
[StructLayout(LayoutKind.Sequential)]
internal struct vertex_t
{
    public double X;
    public double Y;
    public double Z;
}

/// <summary>One coefficient of a subset row (rows hold four).</summary>
[StructLayout(LayoutKind.Sequential)]
internal struct coefficient_t
{
    public double value;
}

/// <summary>
/// Up to 1026 xyz vertices in doubles 0..3077, the vertex count as the int at byte 24624, the
/// position in doubles 3079..3081 and its negation in 3082..3084.
/// </summary>
[StructLayout(LayoutKind.Sequential)]
internal unsafe struct polyhedron
{
    public fixed double data[3085];
}

internal partial class Module
{
    /// <summary>ln 2, so that Log(v) / ln2 is the base-2 logarithm.</summary>
    public static double ln2 = System.Math.Log(2.0);

    /// <summary>Counters of the node and trapezoid indexes handed out by fv and fw.</summary>
    public static int eg;
    public static int ej;
}
