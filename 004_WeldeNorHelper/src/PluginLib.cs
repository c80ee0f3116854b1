// The namespace the progress and property-grid windows import; nothing of it is used.
namespace PluginLib
{
}
