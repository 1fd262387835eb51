/*
 * Borrows the device context behind a System.Drawing Graphics so GDI drawing code can use it, and
 * puts back every mapping setting it changes. The constructor takes the HDC and copies the
 * Graphics translation into the viewport origin. The public Set methods then change map mode,
 * extents and window origin, and each one saves the value it replaces. A setting can be changed
 * only once until its Reset runs. Release resets them all before handing the HDC back. Between
 * construction and Release the Graphics object must not be drawn on directly, because its HDC is
 * out.
 */
using System;
using System.Runtime.InteropServices;

namespace EncXControls {
  /// <summary> Wraps the HDC of a Graphics object and restores the GDI mapping settings it changes. </summary>
  public class GdiHelper {
    /// <summary>
    /// Each GDI setter writes the value it replaced into the ref struct, which is how this class
    /// learns what to restore.
    /// </summary>
    [DllImport("gdi32.dll", EntryPoint = "SetViewportOrgEx")]
    private static extern int SetViewportOrgEx(int hDC, int nX, int nY, ref POINTAPI lpPoint);
    [DllImport("gdi32.dll", EntryPoint = "SetWindowOrgEx")]
    private static extern int SetWindowOrgEx(int hDC, int nX, int nY, ref POINTAPI lpPoint);
    [DllImport("gdi32.dll", EntryPoint = "SetViewportExtEx")]
    private static extern int SetViewportExtEx(int hDC, int nXExtent, int nYExtent, ref SIZEAPI lpSize);
    [DllImport("gdi32.dll", EntryPoint = "SetWindowExtEx")]
    private static extern int SetWindowExtEx(int hDC, int nXExtent, int nYExtent, ref SIZEAPI lpSize);
    [DllImport("gdi32.dll", EntryPoint = "SetMapMode")]
    private static extern int SetMapMode(int hDC, int nMapMode);

    /// <summary>
    /// Values are the GDI MM_ constants and are passed to SetMapMode unchanged, so they must not be
    /// renumbered.
    /// </summary>
    public enum MapMode : int {
      MM_TEXT = 1,
      MM_LOMETRIC = 2,
      MM_HIMETRIC = 3,
      MM_LOENGLISH = 4,
      MM_HIENGLISH = 5,
      MM_TWIPS = 6,
      MM_ISOTROPIC = 7,
      MM_ANISOTROPIC = 8,
    }

    /// <summary>
    /// Laid out as two sequential ints to match the GDI POINT and SIZE structures the setters fill.
    /// </summary>
    private struct POINTAPI {
      public int nX;
      public int nY;
    }
    private struct SIZEAPI {
      public int nCX;
      public int nCY;
    }

    private System.Drawing.Graphics m_gr;
    private IntPtr m_iphDC;
    /// <summary>
    /// Each saved value pairs with a flag that is true only while the setting is changed and not
    /// yet restored.
    /// </summary>
    private POINTAPI m_ptViewportOrg;
    private bool m_bViewportOrgSet;
    private SIZEAPI m_sizeViewportExt;
    private bool m_bViewportExtSet;
    private SIZEAPI m_sizeWindowExt;
    private bool m_bWindowExtSet;
    private int m_nOldMapMode;
    private bool m_bMapModeSet;
    private POINTAPI m_ptWindowOrg;
    private bool m_bWindowOrgSet;

    public GdiHelper(System.Drawing.Graphics gr) {
      m_bViewportOrgSet = false;
      m_bViewportExtSet = false;
      m_bWindowExtSet = false;
      m_bMapModeSet = false;
      m_bWindowOrgSet = false;
      m_gr = gr;
      // The transform is read before GetHdc, since the Graphics object rejects calls while its HDC
      // is out. Only the offset is carried over, so any rotation or scaling in the matrix is
      // dropped. The float offsets are truncated, so 12.7 becomes 12.
      System.Drawing.Drawing2D.Matrix transform = gr.Transform;
      m_iphDC = gr.GetHdc();
      // Carry the translation of the Graphics object over to the HDC.
      int nOffsetX = (int)transform.OffsetX;
      int nOffsetY = (int)transform.OffsetY;
      transform.Dispose();
      SetViewportOrg(nOffsetX, nOffsetY);
    }
    /// <summary>
    /// Narrowed to int because the GDI imports above take the handle as an int.
    /// </summary>
    public int HDC { get { return m_iphDC.ToInt32(); } }
    public IntPtr HDCIntPtr { get { return m_iphDC; } }

    private void SetViewportOrg(int nX, int nY) {
      int hDC = m_iphDC.ToInt32();
      // A zero handle, as after Release, makes this do nothing. A second call before
      // ResetViewportOrg is also ignored, so the saved origin is always the one from before the
      // first change. The other Set methods follow the same rule.
      if (!m_bViewportOrgSet && hDC != 0) {
        SetViewportOrgEx(hDC, nX, nY, ref m_ptViewportOrg);
        m_bViewportOrgSet = true;
      }
    }
    private void ResetViewportOrg() {
      if (m_bViewportOrgSet) {
        POINTAPI ptOld = new POINTAPI();
        // Puts back the saved origin; the value GDI reports here is not kept.
        SetViewportOrgEx(m_iphDC.ToInt32(), m_ptViewportOrg.nX, m_ptViewportOrg.nY, ref ptOld);
        m_bViewportOrgSet = false;
      }
    }
    public void SetViewportExt(int nXExtent, int nYExtent) {
      int hDC = m_iphDC.ToInt32();
      if (!m_bViewportExtSet && hDC != 0) {
        SetViewportExtEx(hDC, nXExtent, nYExtent, ref m_sizeViewportExt);
        m_bViewportExtSet = true;
      }
    }
    public void ResetViewportExt() {
      if (m_bViewportExtSet) {
        SIZEAPI sizeOld = new SIZEAPI();
        SetViewportExtEx(m_iphDC.ToInt32(), m_sizeViewportExt.nCX, m_sizeViewportExt.nCY, ref sizeOld);
        m_bViewportExtSet = false;
      }
    }
    public void SetWindowExt(int nXExtent, int nYExtent) {
      int hDC = m_iphDC.ToInt32();
      if (!m_bWindowExtSet && hDC != 0) {
        SetWindowExtEx(hDC, nXExtent, nYExtent, ref m_sizeWindowExt);
        m_bWindowExtSet = true;
      }
    }
    public void ResetWindowExt() {
      if (m_bWindowExtSet) {
        SIZEAPI sizeOld = new SIZEAPI();
        SetWindowExtEx(m_iphDC.ToInt32(), m_sizeWindowExt.nCX, m_sizeWindowExt.nCY, ref sizeOld);
        m_bWindowExtSet = false;
      }
    }
    public void SetWindowOrg(int nX, int nY) {
      int hDC = m_iphDC.ToInt32();
      if (!m_bWindowOrgSet && hDC != 0) {
        SetWindowOrgEx(hDC, nX, nY, ref m_ptWindowOrg);
        m_bWindowOrgSet = true;
      }
    }
    public void ResetWindowOrg() {
      if (m_bWindowOrgSet) {
        POINTAPI ptOld = new POINTAPI();
        SetWindowOrgEx(m_iphDC.ToInt32(), m_ptWindowOrg.nX, m_ptWindowOrg.nY, ref ptOld);
        m_bWindowOrgSet = false;
      }
    }
    public void SetMapMode(MapMode mapMode) {
      int hDC = m_iphDC.ToInt32();
      // SetMapMode returns the previous mode instead of filling a ref argument, so its return
      // value is what ResetMapMode restores.
      if (!m_bMapModeSet && hDC != 0) {
        m_nOldMapMode = SetMapMode(hDC, (int)mapMode);
        m_bMapModeSet = true;
      }
    }
    public void ResetMapMode() {
      if (m_bMapModeSet) {
        SetMapMode(m_iphDC.ToInt32(), m_nOldMapMode);
        m_bMapModeSet = false;
      }
    }

    /// <summary>
    /// Settings are restored before ReleaseHdc because the HDC is invalid afterwards. Zeroing the
    /// handle makes a second Release do nothing. There is no finalizer: by then the Graphics object
    /// may be disposed or finalized, and it releases the HDC it handed out itself.
    /// </summary>
    public void Release() {
      // Every setting is reset while the handle is still valid, with the map mode going back last.
      // After this the handle is zero, so the Set methods do nothing.
      if (m_iphDC.ToInt32() != 0) {
        ResetViewportOrg();
        ResetViewportExt();
        ResetWindowOrg();
        ResetWindowExt();
        ResetMapMode();
        m_gr.ReleaseHdc(m_iphDC);
        m_iphDC = IntPtr.Zero;
      }
    }
  }
}
