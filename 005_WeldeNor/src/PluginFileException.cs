/*
 * Exception type whose only constructor forwards a message and an inner exception to Exception.
 */
using System;

namespace WeldeNor
{
    class PluginFileException : Exception
    {
        static string exceptMesg = "Error in plugin file";

        public PluginFileException(string message, Exception inner) : base(message, inner)
        {
        }
    }
}
