// Stand-in for the type library of the tool-window host control (MLUserControlHostLib).
namespace MLUserControlHostLib
{
    public interface IMLUserControlHostCtl
    {
        /// <summary>Loads ClassName from the assembly file, docks it in the host control and returns it.</summary>
        object HostUserControl(string AssemblyLocation, string ClassName);
    }
}
