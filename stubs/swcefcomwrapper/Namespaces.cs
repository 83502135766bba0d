// Stand-in: namespaces of the CAD program's libraries that the plug-in's files import but whose members it does not use.
// A namespace exists in an assembly only through a type, so each holds one empty internal class.
namespace SolidWorks.Interop.swconst { class Namespace { } }
namespace CommonCore { class Namespace { } }
namespace CommonCoreAppWindow { class Namespace { } }
