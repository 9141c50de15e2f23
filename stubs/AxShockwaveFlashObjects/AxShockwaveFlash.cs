/*
 * Stand-in for the Flash player ActiveX control (AxShockwaveFlashObjects.AxShockwaveFlash). The player is a
 * renderer that can't be had here (no Flash runtime, no COM), so this is a plain control: it takes the movie and the
 * FlashVars it is given and shows nothing more; Play, AutoPlay and Forward have nothing to run.
 * It is created in code (frmSwf.iniSwf, ADFlash.iniSwf), so it needs no OcxState resource.
 */
using System.Windows.Forms;

namespace AxShockwaveFlashObjects
{
    public class AxShockwaveFlash : Control
    {
        /// <summary>The movie's path or URL.</summary>
        public string Movie { get; set; }

        public string FlashVars { get; set; }

        /// <summary>Loads a movie; level 0 replaces the one shown.</summary>
        public void LoadMovie(int layer, string url)
        {
            if (layer == 0) Movie = url;
        }

        public void Play() { }

        public void AutoPlay() { }

        public void Forward() { }
    }
}
