unsafe class Example
{
    static void Main()
    {
        point_t a = new point_t { x = 1, y = 2 }, b = new point_t { x = 0, y = 2.00000005 };
        System.Console.WriteLine("(1,2) > (0,2.00000005): " + Module._greater_than(&a, &b));
        System.Console.WriteLine("(1,2) = (0,2.00000005): " + Module._equal_to(&a, &b));
        System.Console.WriteLine("log*(65536) = " + Module.math_logstar_n(65536));
        vertex_t* v = stackalloc vertex_t[3];
        v[0] = new vertex_t { X = 0, Y = 0, Z = 0 }; v[1] = new vertex_t { X = 1, Y = 2, Z = 3 }; v[2] = new vertex_t { X = 3, Y = 2, Z = 1 };
        double* d = stackalloc double[3]; d[0] = 1; d[1] = 0; d[2] = 0;
        double* s = stackalloc double[3]; int i;
        System.Console.WriteLine("Hp along x = " + Module.Hp(v, 3, d, s, &i) + " at vertex " + i);
        polyhedron* p = (polyhedron*)System.Runtime.InteropServices.Marshal.AllocHGlobal(sizeof(polyhedron));
        Module.init_polyhedron(p, (double*)v, 3, 1, 2, 3);
        Module.move_polyhedron(p, 1, 1, 1);
        System.Console.WriteLine("position " + p->data[3079] + "," + p->data[3080] + "," + p->data[3081] + " count " + ((int*)p)[6156]);
        System.Console.WriteLine("math_N(10, 1) = " + Module.math_N(10, 1));
    }
}
