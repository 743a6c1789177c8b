/*
 * Holds one ad request's result and the callback that receives it. Finish hands the object back to
 * that callback as it is, while FinishAndFallback first marks it Fallback and records an error
 * message.
 */
using System;

namespace Wombat
{
	internal class AdData
	{
		internal string ClickUrl;
		internal string ImageUrl;
		internal ResponseType ResponseType;
		internal string MarketId;
		internal string ErrorMessage;
		internal Action<AdData> Requestor;
		
		internal AdData(string error)
		{
			this.ErrorMessage = error;
			this.ResponseType = Wombat.ResponseType.Fallback;
		}
		
		/// <summary>
		/// Requests start as Unknown and keep that type until the response fields are filled in.
		/// </summary>
		internal AdData(Action<AdData> requestor)
		{
			this.Requestor = requestor;
			this.ResponseType = Wombat.ResponseType.Unknown;
		}
		
		internal void Finish()
		{
			this.Requestor(this);
		}
		
		internal void FinishAndFallback()
		{
			// The default message is used when the caller has no specific error to report.
			this.FinishAndFallback("Could not retrieve ad");
		}
		
		internal void FinishAndFallback(string error)
		{
			this.ErrorMessage = error;
			this.ResponseType = Wombat.ResponseType.Fallback;
			this.Requestor(this);
		}
	}
}
