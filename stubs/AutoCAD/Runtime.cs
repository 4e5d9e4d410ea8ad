// Stand-in for the CAD host's Autodesk.AutoCAD.Runtime: the load and command contract a plug-in implements.
using System;

namespace Autodesk.AutoCAD.Runtime
{
    /// <summary>The host creates one instance of a plug-in's implementing class when it loads the assembly.</summary>
    public interface IExtensionApplication
    {
        void Initialize();
        void Terminate();
    }

    /// <summary>Marks a sub that runs when its name is typed at the command line.</summary>
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public sealed class CommandMethodAttribute : Attribute
    {
        public CommandMethodAttribute(string globalName) { GlobalName = globalName; }
        public string GlobalName { get; }
    }
}
