/*
 * Names the unpressed (0) and pressed (1) states under a fixed GUID.
 */
namespace ComctlLib
{
  [System.Runtime.InteropServices.Guid("51CF6F40-8F8E-11CE-9576-0020AF039CA3")]
  public enum ValueConstants
  {
    tbrUnpressed = 0,
    
    tbrPressed = 1,
  }
}
