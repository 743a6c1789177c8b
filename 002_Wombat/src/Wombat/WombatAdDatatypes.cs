namespace Wombat {
	/// <summary>
	/// The numbers must match the "type:" integers the server sends, which are cast directly.
	/// </summary>
	internal enum ResponseType {
		Unknown = 0,
		Fallback = 1,
		AdsHidden = 2,
		StandardWPBanner = 3,
		FallbackToStandardWPBanner = 4
	}

	/// <summary>
	/// The integer value of each member is sent as the "type" query parameter, so existing numbers
	/// must not be renumbered.
	/// </summary>
	public enum WombatAdType {
		Unknown = 0, // returns an unknown size
		Regular480x80 = 1, // returns a 480x80 or smaller
		Incentivized480x80 = 2, // same, but with low fill-rate
		TopLeftCorner200x200 = 3, // returns a 200x200 or smaller
		TopRightCorner200x200 = 4, // returns a 200x200 or smaller
		BottomLeftCorner200x200 = 5, // returns a 200x200 or smaller
		BottomRightCorner200x200 = 6, // returns a 200x200 or smaller
		Button250x80 = 7, // returns a 250x80 or smaller
		Web728x90 = 8, // standard web banner, returns PNG for fallbacks
		Web500x130 = 9, // google adsense large mobile banner
		Web300x250 = 10, // standard web rectangle
		Web292x60 = 11, // low rectangle for mobile
		Web250x250 = 12, // square rectangle
		Web250x125 = 13, // low square rectangle
		Web160x600 = 14, // vertical banner
		AnimatedCorner200x200 = 15, // animated corner
		Win8SmallFlag180x240 = 16, // Special requirement for Windows 8 app store
		Win8LargeFlag210x280 = 17, // Special requirement for Windows 8 app store
		Web300x600 = 18, // Large vertical banner
		Web600x90 = 19, // Very large horizontal banner
	}
}
