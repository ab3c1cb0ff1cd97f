using System.Runtime.CompilerServices;

using System.Security;

internal partial class Module

{
    /// <summary>
    /// These bind to unmanaged C runtime functions. SuppressUnmanagedCodeSecurity skips the code
    /// access security stack walk on each call.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void free(void* p0);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void exit(int p0);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe void* malloc(uint p0);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern int rand();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern unsafe int time(int* p0);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.Unmanaged)]
    [SuppressUnmanagedCodeSecurity]
    public static extern void srand(uint p0);

    [System.Runtime.InteropServices.DllImport("libm.so.6")]
    [SuppressUnmanagedCodeSecurity]
    public static extern double ceil(double p0);

    /// <summary>
    /// Orders by y first with a 1e-7 tolerance, then by x compared exactly. For example, y of
    /// 1.00000005 against 1.0 counts as a tie and falls through to the x test.
    /// </summary>
    public unsafe static int _greater_than(point_t* first, point_t* second)

    {
        int result;

        if (*(double*)((nint)first + 8L) > *(double*)((nint)second + 8L) + 1E-07)
        {
            return 1;
        }

        if (*(double*)((nint)first + 8L) < *(double*)((nint)second + 8L) - 1E-07)
        {
            return 0;
        }

        if ((((System.Double*)first)[0] > ((System.Double*)second)[0]))
        {
            result = 1;
        }

        else
        {
            result = 0;
        }

        return result;
    }

    /// <summary>
    /// Two points are equal when both y and x differ by at most 1e-7.
    /// </summary>
    public unsafe static int _equal_to(point_t* first, point_t* second)

    {
        int result;

        if ((System.Math.Abs(*(double*)((nint)first + 8L) - *(double*)((nint)second + 8L)) <= 1E-07 &&
             System.Math.Abs(*(double*)first - *(double*)second) <= 1E-07))
        {
            result = 1;
        }

        else
        {
            result = 0;
        }

        return result;
    }

    /// <summary>
    /// Uses the same y-then-x order as _greater_than, with equal x counting as greater or equal.
    /// </summary>
    public unsafe static int _greater_than_equal_to(point_t* first, point_t* second)

    {
        int result;

        if (*(double*)((nint)first + 8L) > *(double*)((nint)second + 8L) + 1E-07)
        {
            return 1;
        }

        if (*(double*)((nint)first + 8L) < *(double*)((nint)second + 8L) - 1E-07)
        {
            return 0;
        }

        if (((System.Double*)first)[0] >= ((System.Double*)second)[0])
        {
            result = 1;
        }

        else
        {
            result = 0;
        }

        return result;
    }

    public unsafe static int _less_than(point_t* first, point_t* second)

    {
        int result;

        if (*(double*)((nint)first + 8L) < *(double*)((nint)second + 8L) - 1E-07)
        {
            return 1;
        }

        if (*(double*)((nint)first + 8L) > *(double*)((nint)second + 8L) + 1E-07)
        {
            return 0;
        }

        if ((((System.Double*)first)[0] < ((System.Double*)second)[0]))
        {
            result = 1;
        }

        else
        {
            result = 0;
        }

        return result;
    }

    /// <summary>
    /// In-order walk that appends each node's leading double at values[*count]. The left link is at
    /// byte 8 and the right at byte 12, both 32-bit. The left subtree recurses, and the right is
    /// followed by the loop. values must have room for every node from the starting count.
    /// </summary>
    public unsafe static void collect_inorder(int* count, double* values, sbt_t_shape* node)

    {
        uint right;

        for (;;)
        {
            uint left;

            left = (uint)((int*)((nint)node + 8L))[0];

            if (left != 0U)
            {
                collect_inorder(count, values, (sbt_t_shape*)left);
            }

            *(double*)(count[0] * 8 + (nint)values) = ((System.Double*)node)[0];
            count[0] = count[0] + 1;
            right = (uint)((int*)((nint)node + 12L))[0];

            if ((right == 0U))
            {
                break;
            }

            node = (sbt_t_shape*)(right);
        }

        return;
    }

    /// <summary>
    /// Post-order free: both subtrees are released and their links zeroed before the node itself.
    /// *root is then set to zero so the caller's link does not point at freed memory.
    /// </summary>
    public unsafe static void free_tree(sbt_t_shape** root)

    {
        sbt_t_shape* node;

        node = (sbt_t_shape*)(*(int*)root);

        if (node != null)
        {
            free_tree((sbt_t_shape**)((nint)node + 8L));
            free_tree((sbt_t_shape**)(*(int*)root + 12));
            node = (sbt_t_shape*)(*(int*)root);

            if (node != null)
            {
                free((void*)((nint)node));
                *(int*)root = 0;
            }
        }

        return;
    }

    /// <summary>
    /// Counts shapes in the list, linked through byte 16, whose leading int exceeds 2. A null list
    /// gives 0.
    /// </summary>
    public unsafe static int count_polygons(p_shape* shape)

    {
        int count;

        count = 0;

        if (shape != null)
        {
            do
            {
                if (((System.Int32*)(shape))[0] > 2)
                {
                    count = count + 1;
                }

                shape = (p_shape*)(*(int*)((nint)shape + 16L));
            }

            while (shape != null);
        }

        return count;
    }

    /// <summary>
    /// Returns the largest dot product of a vertex with direction and copies that vertex into
    /// support. Vertices are xyz doubles 24 bytes apart. Vertex 0 is read unconditionally, so count
    /// must be at least 1. Ties keep the lower index, because only a strictly larger projection
    /// wins.
    /// </summary>
    public unsafe static double Hp(vertex_t* vertices, int count, double* direction, double* support, int* index)

    {
        vertex_t* current;
        double best;
        int i;

        best = ((*(double*)((nint)vertices + 16L) * *(double*)((nint)direction + 16L) + *(double*)((nint)vertices + 8L) *
               *(double*)((nint)direction + 8L)) + *(double*)vertices * *(double*)direction);
        index[0] = 0;
        i = 1;

        if (1 < count)
        {
            // Points at vertex 1's y (24 + 8 bytes), so current - 8 is its x and current + 8 its
            // z.
            current = (vertex_t*)((nint)vertices + 32L);

            do
            {
                double projection;

                projection = ((*(double*)((nint)current + 8L) * *(double*)((nint)direction + 16L) +
                       *(double*)((nint)current - 8L) * *(double*)direction) + *(double*)current * *(double*)((nint)direction + 8L));

                if (projection > best)
                {
                    index[0] = i;
                    best = projection;
                }

                i = i + 1;
                current = (vertex_t*)((nint)current + 24L);
            }

            while (i < count);
        }

        *(double*)support = *(double*)(index[0] * 24 + (nint)vertices);
        *(double*)((nint)support + 8L) = *(double*)((nint)vertices + index[0] * 24 + 8);
        *(double*)((nint)support + 16L) = *(double*)((nint)vertices + index[0] * 24 + 16);
        return best;
    }

    /// <summary>
    /// Picks, among subsets with a positive lambda whose member coefficients are all positive, the
    /// one with the smallest sqrt(sum / lambda), and returns -1 when none qualifies. Each subset
    /// row starts with its size followed by member vertex indices, and rows are stride ints apart.
    /// </summary>
    public unsafe static int sub_dist_back(vertex_t* vertices, int count, double* lambdas, coefficient_t* coefficients, int* subsets, int stride)

    {
        float bestDistance = default;
        bool isFirst = true;
        int bestIndex = -1;
        int index = 0;

        if (0 < count)
        {
            int row = 0;
            int rowBytes = stride << 2;
            int* subset = subsets;

            do
            {
                if (*(double*)(index * 8 + (nint)lambdas) > 0.0)
                {
                    int size = subset[0];
                    bool valid = true;

                    if (1 <= size)
                    {
                        int* member = (int*)((nint)subset + 4);
                        uint remaining = (uint)size;

                        do
                        {
                            if (*(double*)((*member + row) * 8 + (nint)coefficients) <= 0.0)
                            {
                                valid = false;
                            }

                            member = (int*)((nint)member + 4);
                            remaining = remaining - 1U;
                        }
                        while (remaining > 0U);
                    }

                    if (valid)
                    {
                        // The first member is the anchor that every member's coordinates are
                        // dotted with.
                        vertex_t* anchor = (vertex_t*)((nint)vertices + *(int*)((nint)subset + 4) * 24);
                        float sum = 0f;

                        if (1 <= size)
                        {
                            int* member = (int*)((nint)subset + 4);
                            uint remaining = (uint)size;

                            do
                            {
                                int vertexIndex = *member;
                                vertex_t* vertex = (vertex_t*)((nint)vertices + vertexIndex * 24);

                                // The running sum is rounded to float at every step, so the
                                // distance has single precision even though the inputs are
                                // doubles.
                                sum = (float)((*(double*)((nint)vertex + 8) * *(double*)((nint)anchor + 8) +
                                               *(double*)((nint)vertex + 16) * *(double*)((nint)anchor + 16) +
                                               *(double*)anchor * *(double*)vertex) *
                                              *(double*)((row + vertexIndex) * 8 + (nint)coefficients)) + sum;
                                member = (int*)((nint)member + 4);
                                remaining = remaining - 1U;
                            }
                            while (remaining > 0U);
                        }

                        float distance = (float)System.Math.Sqrt(sum / *(double*)(index * 8 + (nint)lambdas));

                        // Ties keep the earlier subset, because only a strictly smaller distance
                        // replaces the best.
                        if (isFirst)
                        {
                            bestIndex = index;
                            bestDistance = distance;
                            isFirst = false;
                        }

                        else if (distance < bestDistance)
                        {
                            bestIndex = index;
                            bestDistance = distance;
                        }
                    }
                }

                index = index + 1;
                // Coefficients hold four slots per subset, so row moves by 4 while the subset
                // pointer moves by stride ints.
                row = row + 4;
                subset = (int*)(rowBytes + (nint)subset);
            }

            while (index < count);
        }

        return bestIndex;
    }

    /// <summary>
    /// Stores the position at doubles 3079..3081 and its negation at 3082..3084, with count at int
    /// 6156 (byte 24624, the slot of double 3078). Vertices are copied from offset 0, so at most
    /// 1026 (3078 / 3) fit before the count field.
    /// </summary>
    public unsafe static void init_polyhedron(polyhedron* poly, double* points, int count, double positionX, double positionY, double positionZ)

    {
        ((System.Double*)poly)[3079] = positionX;
        ((System.Double*)poly)[3080] = positionY;
        ((System.Double*)poly)[3081] = positionZ;
        ((System.Double*)poly)[3082] = -positionX;
        ((System.Double*)poly)[3083] = -positionY;
        ((System.Double*)poly)[3084] = -positionZ;
        ((System.Int32*)poly)[6156] = count;

        if (0 < count)
        {
            polyhedron* target;
            double* source;

            source = (double*)((nint)points + 16L);
            target = (polyhedron*)((nint)poly + 16L);
            uint remaining;

            remaining = (uint)count;

            do
            {
                *(double*)((nint)target - 16L) = ((System.Double*)source)[-2];
                *(double*)((nint)target - 8L) = ((System.Double*)source)[-1];
                ((System.Double*)target)[0] = ((System.Double*)source)[0];
                source = (double*)((nint)source + 24L);
                target = (polyhedron*)((nint)target + 24L);
                remaining = remaining - 1U;
            }
            while (remaining > 0U);
        }

        return;
    }

    /// <summary>
    /// Moves the position and subtracts the same delta from the negated copy, so that copy stays
    /// equal to minus the position.
    /// </summary>
    public unsafe static void move_polyhedron(polyhedron* poly, double deltaX, double deltaY, double deltaZ)

    {
        ((System.Double*)poly)[3079] = deltaX + ((System.Double*)poly)[3079];
        ((System.Double*)poly)[3080] = deltaY + ((System.Double*)poly)[3080];
        ((System.Double*)poly)[3081] = deltaZ + ((System.Double*)poly)[3081];
        ((System.Double*)poly)[3082] = ((System.Double*)poly)[3082] - deltaX;
        ((System.Double*)poly)[3083] = ((System.Double*)poly)[3083] - deltaY;
        ((System.Double*)poly)[3084] = ((System.Double*)poly)[3084] - deltaZ;
    }

    public static double log2(double value)

    {
        return System.Math.Log(value) / ln2;
    }

    /// <summary>
    /// Counts how many times Log(value) / ln2 can be applied while value stays at least 1, then
    /// subtracts one. An n below 1 returns -1.
    /// </summary>
    public static int math_logstar_n(int n)

    {
        int iterations;
        double value;

        iterations = 0;
        value = (double)n;

        if (value >= 1.0)
        {
            double scale;

            scale = 1.0 / ln2;

            do
            {
                value = System.Math.Log(value) * scale;
                iterations = iterations + 1;
            }
            while (value >= 1.0);
        }

        return iterations - 1;
    }

    /// <summary>
    /// Applies Log(value) / ln2 to n h times and returns ceil(n / result). With h of 0 or less this
    /// is ceil(n / n).
    /// </summary>
    public static int math_N(int n, int h)

    {
        uint remaining;
        double value;
        double total;

        total = (double)n;
        value = total;

        if (0 < h)
        {
            double scale;

            scale = 1.0 / ln2;
            remaining = (uint)h;

            do
            {
                value = System.Math.Log(value) * scale;
                remaining = remaining - 1U;
            }
            while (remaining > 0U);
        }

        return (int)ceil(total / value);
    }

    public static int fv()

    {
        eg = eg + 1;
        return eg;
    }

    public static int fw()

    {
        ej = ej + 1;
        return ej;
    }
}
