using System;

namespace GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
    }
}
