// Stand-in for Visual Studio's C++ code model interfaces (Microsoft.VisualStudio.VCCodeModel): the members the add-in calls.
namespace Microsoft.VisualStudio.VCCodeModel
{
    /// <summary>A C++ class of the code model.</summary>
    public interface VCCodeClass
    {
        string Name { get; }
        EnvDTE.TextPoint StartPoint { get; }
        EnvDTE.TextPoint EndPoint { get; }
        EnvDTE.CodeElements Members { get; }
        /// <summary>True when the class derives, directly or not, from the named type.</summary>
        bool IsDerivedFrom(string FullName);
    }

    /// <summary>A C++ namespace of the code model.</summary>
    public interface VCCodeNamespace
    {
        EnvDTE.CodeElements Members { get; }
    }
}
