/*
 * Adds touch-drag and wheel scrolling to a component. Update tracks one touch that pressed inside
 * scrollerRect and moves scrollOffset by its drag along the chosen axis while smoothing a
 * velocity. updateScrollInfo keeps the offset gliding with decaying velocity once the finger
 * lifts, clamps it to MIN_SCROLL past either end, springs it back into 0..maxScrollOffset and
 * sizes the scroll bar, which DrawScrollBar then places in proportion to the offset. Subclasses
 * register the rect and maximum and read GetScrollOffset; button handling still runs through
 * base.Update at the end.
 */
using System;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework;

using Microsoft.Xna.Framework.Input.Touch;

namespace Salad
{
    public  class ScrollSaladGameComponent : SaladGameComponent
    {
        protected const float SCROLL_SPRING = 0.25f;
        protected const float SCROLL_VEL_DECAY = 0.95f;
        protected const float VELOCITY_FILTER = 0.5f;
        /// <summary>
        /// MIN_SCROLL is negative, so the offset can overshoot either end by 100 units before
        /// clamping.
        /// </summary>
        protected const int MIN_SCROLL = -100;
        protected const int MIN_SCROLL_BAR_HEIGHT = 2 * 3 * 10;

        protected const int SCROLL_BAR_WIDTH = 1 * 10;  

        protected Rectangle scrollerRect;
        /// <summary>
        /// -1 while no touch is scrolling.
        /// </summary>
        protected int scrollTouchId;
        protected Vector2 scrollLastTouchPos;
        protected bool isScrolling;
        protected bool isVerticalScroll;
        protected float scrollOffset;
        protected float maxScrollOffset;
        protected float scrollVel;
        /// <summary>
        /// Total drag distance since the press, reset at each new press.
        /// </summary>
        protected float scrollMoved;
        protected float scrollBarLength;
  
	    #region initialization
	    public ScrollSaladGameComponent(SaladGame game) : base(game)
    	{
    	}
        /// <summary>
        /// Only touches that press inside rect start a scroll; isVertical picks the drag direction
        /// and which scroll bar layout gets drawn.
        /// </summary>
        protected void RegisterScrollRect(Rectangle rect, bool isVertical)
        {
            scrollerRect = rect;
            isVerticalScroll = isVertical;
        }
        protected void SetMaxScrollOffset(int maxScrollOffset)
        {
            this.maxScrollOffset = maxScrollOffset;
        }
        protected float GetScrollOffset()
        {
            return scrollOffset;
        }
        protected override void OnVisibleChanged(object sender, EventArgs args)
        {
            base.OnVisibleChanged(sender, args);
            // Showing or hiding returns to the start and stops any glide or drag.
            scrollOffset = scrollVel = 0;
            scrollTouchId = -1;
        }
      #endregion   
 
	    public override void Update(GameTime gameTime)
        {
            TouchCollection touchState = GetTrueTouchState();
            {
                if (touchState.Count > 0)
                {
                    for (int i = 0; i < touchState.Count; ++i)
                    {
                        TouchLocation Location = touchState[i];
                        if (Location.State == TouchLocationState.Pressed)
                        {
                            // Only presses inside scrollerRect start a scroll; a new one replaces
                            // the tracked touch and zeroes the velocity.
                            if (scrollerRect.Contains((int)Location.Position.X, (int)Location.Position.Y))
                            {
                                scrollTouchId = Location.Id;
                                isScrolling = true;
                                scrollMoved = 0;
                                scrollVel = 0;
                                scrollLastTouchPos = Location.Position;
                            }
                        }
                        else if (Location.State == TouchLocationState.Moved)
                        {
                            if (isScrolling && Location.Id == scrollTouchId)
                            {
                               // The delta is taken from Y for vertical panels and from X for
                               // horizontal ones. Dragging up or left gives a positive delta, which scrolls forward.
                               float delta = isVerticalScroll ? scrollLastTouchPos.Y - Location.Position.Y : scrollLastTouchPos.X - Location.Position.X;
                               // Velocity moves halfway toward this frame's speed: a 10-unit drag
                               // in 0.016 s is 625 units/s, so from 0 it becomes 312.5.
                               scrollVel += VELOCITY_FILTER * (delta / (float)gameTime.ElapsedGameTime.TotalSeconds - scrollVel);
                               scrollOffset += delta;
                               scrollMoved += delta;
                               scrollLastTouchPos = Location.Position;
                            }
                        }
                        else if (Location.State == TouchLocationState.Released)
                        {
                            // Releasing keeps scrollVel, so the content glides on.
                            if (Location.Id == scrollTouchId)
                            {
                                isScrolling = false;
                                scrollTouchId = -1;
                            }
                        }
                    }
                }
                else
                {
                    // With no touches this frame, any drag ends.
                    isScrolling = false;
                    scrollTouchId = -1;
                }
            }
            // The wheel delta is subtracted, so a positive delta moves toward the start.
            scrollOffset -= game.GetScrollWheelDelta();
            updateScrollInfo(gameTime);
            
            base.Update(gameTime);
        }
        protected void updateScrollInfo(GameTime gameTime)
        {
             // The glide applies the velocity and then cuts it by 5% each frame.
             if (!isScrolling) 
             {
                scrollOffset += scrollVel * (float)gameTime.ElapsedGameTime.TotalSeconds;
                scrollVel *= SCROLL_VEL_DECAY;
             }
             // e.g. with maxScrollOffset 500 the offset is held between -100 and 600.
             if (scrollOffset < MIN_SCROLL)
             {
                scrollOffset = MIN_SCROLL;
             }  
             if (scrollOffset > maxScrollOffset - MIN_SCROLL) 
             {
               scrollOffset  = maxScrollOffset - MIN_SCROLL;
             }  
             // The spring sets a velocity that removes a quarter of the overshoot next frame: -40
             // becomes -30, then -22.5, and so on.
             if (scrollOffset < 0) 
             {
                scrollVel  = -(SCROLL_SPRING / (float)gameTime.ElapsedGameTime.TotalSeconds) *scrollOffset;
             } 
             else if (scrollOffset > maxScrollOffset)
             {
                scrollVel  =  -(SCROLL_SPRING / (float)gameTime.ElapsedGameTime.TotalSeconds) *(scrollOffset - maxScrollOffset);
             }
             if (isVerticalScroll)
             {
                // The visible share of the content, clamped to 20–100%, times the rect length less
                // 120; e.g. height 400 and maximum 1200 give 400/1600 = 0.25, and 0.25 × 280 = 70.
                scrollBarLength = MathHelper.Clamp(scrollerRect.Height / (maxScrollOffset + scrollerRect.Height), .2f, 1)  *(scrollerRect.Height  - 120);  
             }
             else
             {
                scrollBarLength = MathHelper.Clamp(scrollerRect.Width / (maxScrollOffset + scrollerRect.Width), .2f, 1)  *(scrollerRect.Width  - 120);
             }

        }
        protected void DrawScrollBar(Color color)
        {  
            
            if (isVerticalScroll)
            {
                // Position is the clamped offset as a fraction of maxScrollOffset (at least 1, so
                // zero never divides) spread along the track, so during overshoot the bar stays at
                // its end.
                game.Util.DrawRectangle(batch, new Rectangle(scrollerRect.X + scrollerRect.Width - 20, (int)((scrollerRect.Y  + SCROLL_BAR_WIDTH) + MathHelper.Clamp(scrollOffset, 0 , maxScrollOffset) / Math.Max(1, maxScrollOffset) * (scrollerRect.Height - scrollBarLength - 20) + 0.5f), SCROLL_BAR_WIDTH, 
                    (int)(scrollBarLength + 0.5f)), color);   
            }
            else
            {
                game.Util.DrawRectangle(batch, new Rectangle((int)((scrollerRect.X  + MIN_SCROLL_BAR_HEIGHT) + MathHelper.Clamp(scrollOffset, 0 , maxScrollOffset) / Math.Max(1, maxScrollOffset) * (scrollerRect.Width - scrollBarLength -120) + 0.5f), scrollerRect.Y + scrollerRect.Height - 20,
                    (int)(scrollBarLength + 0.5f), SCROLL_BAR_WIDTH), color);
            }
                       
        }
    }
}
