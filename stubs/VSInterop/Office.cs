// Stand-in for Office's command-bar interop types (office.dll) that the add-in names as Microsoft.Office.Core.
using System.Collections;

namespace Microsoft.Office.Core
{
    public interface CommandBars
    {
        CommandBar this[object Index] { get; }
    }

    public interface CommandBar
    {
        CommandBarControls Controls { get; }
    }

    public interface CommandBarControls : IEnumerable
    {
    }

    public interface CommandBarControl
    {
        string Caption { get; }
        bool Visible { get; set; }
    }
}
