/*
 * Internal contract for classes that raise a ControlClosing event with plain EventArgs.
 */
using System;

namespace TelerikWinFormGriglie {
   internal interface IucVisualizzatoreMultifile {
      event EventHandler<EventArgs> ControlClosing;
   }
}
