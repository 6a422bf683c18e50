/*
 * Declares an internal attribute with no data, so it serves only as a marker.
 */
using System;

namespace NineRays.Decompiler
{
    internal class NotDecompile : Attribute
    {
        /// <summary>
        /// With no parameters, the attribute is applied as a bare marker.
        /// </summary>
        public NotDecompile()
        {
        }
    }
}
