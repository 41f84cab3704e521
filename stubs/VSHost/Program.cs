// Stand-in for Visual Studio: the start program (see README).
namespace VSHost
{
    static class Program
    {
        [System.STAThread]
        static void Main(string[] args)
        {
        }
    }
}
