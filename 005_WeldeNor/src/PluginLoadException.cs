/*
 * Exception type that declares no constructor, so only its implicit parameterless one exists.
 */
using System;

namespace WeldeNor
{
    class PluginLoadException : Exception
    {
        static string exceptMesg = "Error loading plugin";
    }
}
