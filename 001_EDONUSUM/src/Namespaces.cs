// The files import these namespaces; nothing that they use lives in them.
namespace E_DONUSUM.Helpers { }
namespace E_DONUSUM.Models.Logo { }
namespace Logo.Services.EventArgsModels { }
