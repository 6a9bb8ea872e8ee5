// Stand-in for the activation server, which can't be had here. Nothing in the program tells how
// a code is checked, so this stand-in refuses every code.
namespace LicenceServer
{
    public static class Activation
    {
        public static bool Activate(string code)
        {
            return false;
        }
    }
}
