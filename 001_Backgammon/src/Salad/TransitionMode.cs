/*
 * Fade, slide and pop states used by SaladGame's screen switches and by child dialogs.
 */
namespace Salad
{
    public enum TransitionMode
    {
        None,
        StartFadingIn,
        FadingIn,
        FadedIn,
        StartFadingOut,
        FadingOut,
        StartSlidingIn,
        SlidingIn,
        SlidIn,
        StartSlidingOut,
        SlidingOut,
        PoppedInNoFade
    }
}
