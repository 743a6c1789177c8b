// Stands in for Mono.Android's Android.Views and Android.Widget: a view tree without drawing. As on Android, a view added
// to a parent that is in a window is attached (OnAttachedToWindow), then told the window is visible
// (OnWindowVisibilityChanged); removing it tells it the window is gone for it, then detaches it (OnDetachedFromWindow).
using System.Collections.Generic;
using Android.App;
using Android.Content;
using Android.Content.Res;
using Android.Graphics.Drawables;
using Android.Text;
using Android.Text.Method;
using Android.Util;

namespace Android.Views
{
    public enum ViewStates { Visible = 0, Invisible = 4, Gone = 8 }
    public enum ScrollbarStyles { InsideOverlay = 0 }
    public enum MotionEventActions { Down = 0 }

    public class MotionEvent
    {
        public MotionEventActions Action { get; private set; }

        /// <summary>
        /// Only the action is kept. The times, coordinates and meta state are dropped, where
        /// Android's event keeps them.
        /// </summary>
        public static MotionEvent Obtain(long downTime, long eventTime, MotionEventActions action, float x, float y, int metaState)
        {
            return new MotionEvent { Action = action };
        }
    }

    public class View
    {
        public View(Context context) { Context = context; }

        public Context Context { get; }
        public ViewStates Visibility { get; set; }
        public bool VerticalScrollBarEnabled { get; set; }
        public ScrollbarStyles ScrollBarStyle { get; set; }
        public bool IsAttachedToWindow { get; private set; }

        protected virtual void OnAttachedToWindow() { }
        protected virtual void OnDetachedFromWindow() { }
        protected virtual void OnWindowVisibilityChanged(ViewStates visibility) { }
        public virtual bool OnTouchEvent(MotionEvent e) => false;

        internal virtual void DispatchAttachedToWindow()
        {
            IsAttachedToWindow = true;
            OnAttachedToWindow();
            // Visible is always reported on attach, where Android passes the window's current
            // visibility.
            OnWindowVisibilityChanged(ViewStates.Visible);
        }

        internal virtual void DispatchDetachedFromWindow()
        {
            OnWindowVisibilityChanged(ViewStates.Gone);
            OnDetachedFromWindow();
            IsAttachedToWindow = false;
        }
    }

    public class ViewGroup : View
    {
        private readonly List<View> children = new List<View>();

        public ViewGroup(Context context) : base(context) { }

        public int ChildCount { get { lock (UiThread.Lock) return children.Count; } }
        public View GetChildAt(int index) { lock (UiThread.Lock) return children[index]; }

        public void AddView(View child) => AddView(child, null);

        /// <summary>A null child is skipped: MainActivity adds the game's Android view, which DesktopGL does not have.</summary>
        public void AddView(View child, LayoutParams layoutParams)
        {
            // Android throws IllegalArgumentException for a null child.
            if (child == null) return;
            lock (UiThread.Lock)
            {
                // A child that already has a parent, or is already in this list, is added again,
                // where Android throws IllegalStateException.
                children.Add(child);
                if (IsAttachedToWindow) child.DispatchAttachedToWindow();
            }
        }

        public void RemoveView(View child)
        {
            lock (UiThread.Lock)
            {
                if (children.Remove(child) && child.IsAttachedToWindow) child.DispatchDetachedFromWindow();
            }
        }

        internal override void DispatchAttachedToWindow()
        {
            base.DispatchAttachedToWindow();
            foreach (View child in children.ToArray())
                if (!child.IsAttachedToWindow) child.DispatchAttachedToWindow();
        }

        internal override void DispatchDetachedFromWindow()
        {
            foreach (View child in children.ToArray())
                if (child.IsAttachedToWindow) child.DispatchDetachedFromWindow();
            base.DispatchDetachedFromWindow();
        }

        public class LayoutParams
        {
            public const int MatchParent = -1;
            /// <summary>
            /// The sizes are dropped here and in the RelativeLayout rules and margins below, as no
            /// layout is done.
            /// </summary>
            public LayoutParams(int width, int height) { }
        }
    }
}

namespace Android.Widget
{
    using Android.Views;

    public enum LayoutRules { AlignParentLeft = 9, AlignParentTop = 10 }

    public class RelativeLayout : ViewGroup
    {
        public RelativeLayout(Context context) : base(context) { }

        public new class LayoutParams : ViewGroup.LayoutParams
        {
            public LayoutParams(int width, int height) : base(width, height) { }
            public void AddRule(LayoutRules verb) { }
            public void SetMargins(int left, int top, int right, int bottom) { }
        }
    }

    public class ImageView : View
    {
        public ImageView(Context context) : base(context) { }
        public Drawable Drawable { get; private set; }
        public void SetImageDrawable(Drawable drawable) { Drawable = drawable; }
    }

    public class TextView : View
    {
        public enum BufferType { Spannable = 1 }

        public TextView(Context context) : base(context) { }

        public string Text { get; private set; }
        public ScrollingMovementMethod MovementMethod { get; set; }

        public void SetText(ISpanned text, BufferType type) { Text = text?.ToString(); }

        /// <summary>Android's renderer is not rebuilt: the text a shown TextView holds is written to standard output.</summary>
        protected override void OnAttachedToWindow() { if (Text != null) System.Console.WriteLine(Text); }
        public void SetTextColor(ColorStateList colors) { }
        public void SetTextSize(ComplexUnitType unit, float size) { }
    }
}
