/*
 * Turns a string into a usable file name by swapping each character the platform forbids for an
 * underscore.
 */
using System;
using System.IO;

namespace Rainbow.Tools
{
    public static class ExtensionMethods
    {
        public static string MakeValidFileNameName(this string name)
        {
            var invalids = Path.GetInvalidFileNameChars();
            var result = name;
            // Reassigning result makes the replacements build up.
            Array.ForEach(invalids, c => result = result.Replace(c, '_'));
            return result;
        }
    }
}
