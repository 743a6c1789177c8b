/*
 * Screens and dialogs built on DrawableGameComponent: each starts hidden and disabled, lays its
 * buttons out in a DrawMode fitted to the screen, and turns SaladGame's per-frame Touches and
 * Pointer into hover flags and ButtonSelected calls. Registered children open over their parent
 * through the Child methods. While one is the ActiveChild, the parent's Update only fades the
 * child's shade up and then forwards updates to it, so the parent's buttons take no input. DrawAll
 * draws the parent, then the child's shade and the child, recursively. Demand assets are requested
 * when a component becomes visible and released when it hides.
 */
using System;
using System.Collections.Generic;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Input;
using Microsoft.Xna.Framework.Input.Touch;

namespace Salad
{
    /// <summary>
    /// The Clickable values come before the NonClickable ones; Update and DrawAllButtons test
    /// clickability with a comparison against NonClickableNormal, so this order must hold.
    /// </summary>
    public enum GameButtonState
    {
        ClickableNormal,
        ClickableGrey,
        ClickableHighlighted,
        ClickableInvisible,
        NonClickableNormal,
        NonClickableGrey,
        NonClickableHighlighted,
        NonClickableInvisible       
    }

    public interface IAppSettings
    {
        void SaveSettings(Dictionary<string, object> dict);
        void LoadSettings(Dictionary<string, object> dict);
    }

    public enum VerticalAlign { Top = 0, Center = 1, Bottom = 2}

    /// <summary>
    /// A screen or dialog drawn in its own DrawMode: its buttons take taps (the mouse on the
    /// desktop), and child dialogs open over it and take the input while open.
    /// </summary>
    public class SaladGameComponent : DrawableGameComponent
    {
        /// <summary>
        /// How dark the parent gets behind an open child, and how long fading takes.
        /// </summary>
        private const float CHILD_SHADE = 0.6f;
        /// <summary>
        /// At 60 frames per second a child's shade climbs 0.6 × 0.0167 / 0.25 ≈ 0.04 a frame,
        /// reaching 0.6 in about 15 frames.
        /// </summary>
        private const float FADE_SECONDS = 0.25f;

        protected SaladGame game;
        /// <summary>
        /// Registered children, walked by Resize whether or not they are open.
        /// </summary>
        private readonly List<SaladGameComponent> children = new List<SaladGameComponent>();
        private readonly List<string> demandAssets = new List<string>();
        /// <summary>
        /// Set by RegisterChild; the Child methods dereference it, so they work only on registered
        /// children.
        /// </summary>
        private SaladGameComponent parent;
        /// <summary>
        /// fade and shade describe this component as a child: its opening state and how dark its
        /// parent is drawn under it.
        /// </summary>
        private TransitionMode fade = TransitionMode.None;
        private float shade;

        /// <summary>
        /// True while the pointer is over button i.
        /// </summary>
        protected bool[] buttonHover = new bool[0];

        public SaladGameComponent(SaladGame game) : base(game)
        {
            this.game = game;
            // Hidden and inert until a transition or an Open call shows it.
            Visible = false;
            Enabled = false;
        }

        protected SaladSpriteBatch batch { get { return game.batch; } }

        public DrawMode DrawMode { get; private set; }

        public SaladGameComponent ActiveChild { get; private set; }

        /// <summary>
        /// Follows ActiveChild links down to the innermost open dialog, which is where SaladGame
        /// sends the back button.
        /// </summary>
        internal SaladGameComponent Top { get { return ActiveChild == null ? this : ActiveChild.Top; } }

        /// <summary>
        /// Lays the component out in mode; a button's index is its position in buttons.
        /// </summary>
        public void InitializeDrawMode(DrawMode mode, params GameButton[] buttons)
        {
            // The mode's button list is replaced, not appended to, so re-initializing drops the
            // old buttons.
            mode.Buttons.Clear();
            mode.Buttons.AddRange(buttons);
            mode.Fit(game.ScreenSize);
            DrawMode = mode;
            // One hover flag per button index, resized to match the new list.
            buttonHover = new bool[buttons.Length];
            foreach (GameButton b in buttons)
                AssetHelper.Register(b.ButtonTex, LoadType.Normal);
        }

        public void RegisterChild(SaladGameComponent child)
        {
            children.Add(child);
            child.parent = this;
            child.Initialize();
        }

        /// <summary>
        /// Assets loaded while this component is shown and let go when it hides.
        /// </summary>
        public void RegisterDemandAssets(params string[] names)
        {
            foreach (string name in names)
            {
                demandAssets.Add(name);
                AssetHelper.Register(name, LoadType.Demand);
            }
        }

        protected override void OnVisibleChanged(object sender, EventArgs args)
        {
            base.OnVisibleChanged(sender, args);
            // Each demand asset follows Visible: requested when shown, released when hidden.
            foreach (string name in demandAssets)
            {
                if (Visible)
                    AssetHelper.Demand(name);
                else
                    AssetHelper.Release(name);
            }
        }

        /// <summary>
        /// Opens this child over its parent at once, the parent shaded.
        /// </summary>
        public void ChildPopIn()
        {
            Open(TransitionMode.FadedIn, CHILD_SHADE);
        }

        /// <summary>
        /// Opens this child as the shade over its parent darkens; it takes input once faded in.
        /// </summary>
        public void ChildFadeIn()
        {
            Open(TransitionMode.StartFadingIn, 0);
        }

        /// <summary>
        /// Opens this child at once, its parent not shaded.
        /// </summary>
        public void ChildPopInNoFade()
        {
            Open(TransitionMode.PoppedInNoFade, 0);
        }

        private void Open(TransitionMode mode, float shade)
        {
            fade = mode;
            this.shade = shade;
            // This replaces any child the parent had open; the previous one is not popped out and
            // keeps Visible true.
            parent.ActiveChild = this;
            Visible = true;
            // A fading child stays disabled until the parent's Update sees its shade reach
            // CHILD_SHADE.
            Enabled = mode != TransitionMode.StartFadingIn;
        }

        public void ChildPopOut()
        {
            // The check stops a child that is not the open one from closing whichever one is.
            if (parent.ActiveChild == this)
                parent.ActiveChild = null;
            fade = TransitionMode.None;
            Visible = false;
            Enabled = false;
        }

        internal virtual void OnBackButton()
        {
        }

        protected virtual GameButtonState GetButtonState(int button)
        {
            return GameButtonState.ClickableNormal;
        }

        public virtual void ButtonSelected(int button)
        {
        }

        public virtual void OnResize()
        {
        }

        internal void Resize()
        {
            if (DrawMode != null)
                DrawMode.Fit(game.ScreenSize);
            // The component refits its own layout, then runs OnResize, then handles each child,
            // depth first.
            OnResize();
            foreach (SaladGameComponent child in children)
                child.Resize();
        }

        /// <summary>
        /// With a child open the child is updated in its place; otherwise taps go to the buttons.
        /// </summary>
        public override void Update(GameTime gameTime)
        {
            base.Update(gameTime);
            SaladGameComponent child = ActiveChild;
            if (child != null)
            {
                // The parent drives the fade: shade grows by CHILD_SHADE per FADE_SECONDS, e.g.
                // 0.016 s adds 0.6 × 0.016 / 0.25 ≈ 0.038, and at 0.6 it is clamped and the child
                // enabled.
                if (child.fade == TransitionMode.StartFadingIn || child.fade == TransitionMode.FadingIn)
                {
                    child.fade = TransitionMode.FadingIn;
                    child.shade += CHILD_SHADE * (float)gameTime.ElapsedGameTime.TotalSeconds / FADE_SECONDS;
                    if (child.shade >= CHILD_SHADE)
                    {
                        child.shade = CHILD_SHADE;
                        child.fade = TransitionMode.FadedIn;
                        child.Enabled = true;
                    }
                }
                else if (child.Enabled)
                    child.Update(gameTime);
                // The parent's own buttons are skipped while any child is open.
                return;
            }
            // No input is taken during a screen switch or before a DrawMode exists.
            if (DrawMode == null || game.IsTransitioning)
                return;
            for (int i = 0; i < DrawMode.Buttons.Count; i++)
                buttonHover[i] = game.Pointer.HasValue && Hit(i, game.Pointer.Value);
            foreach (TouchLocation touch in game.Touches)
            {
                // Only the first frame of a press selects, so a held finger does not repeat.
                if (touch.State != TouchLocationState.Pressed)
                    continue;
                // Buttons are tested last to first, so where buttons overlap, the later one, which
                // is drawn on top, wins; the first hit ends the update, so one tap selects at most
                // one button.
                for (int i = DrawMode.Buttons.Count - 1; i >= 0; i--)
                {
                    GameButtonState state = GetButtonState(i);
                    if (state >= GameButtonState.NonClickableNormal || !Hit(i, touch.Position))
                        continue;
                    GameButton b = DrawMode.Buttons[i];
                    // The click plays only when the button has a sound and sound effects are on.
                    if (b.Sound != null && AppSettingsManager.SaladSettings.SFXEnabled)
                        AssetHelper.PlaySound(b.Sound);
                    ButtonSelected(i);
                    return;
                }
            }
        }

        private bool Hit(int button, Vector2 screenPos)
        {
            GameButton b = DrawMode.Buttons[button];
            // The hit box is the texture size times Scale, centred on Center; e.g. a 200×80
            // texture at scale 0.5 hits within 50 units left and right and 20 up and down.
            Vector2 size = AssetHelper.GetTextureSize(b.ButtonTex) * b.Scale;
            // The screen position is mapped into the DrawMode's virtual space before the
            // comparison.
            Vector2 p = DrawMode.ToVirtual(screenPos) - b.Center;
            return Math.Abs(p.X) <= size.X / 2 && Math.Abs(p.Y) <= size.Y / 2;
        }

        /// <summary>
        /// Starts the batch in this component's DrawMode; subclasses draw after calling it.
        /// </summary>
        public override void Draw(GameTime gameTime)
        {
            base.Draw(gameTime);
            // The batch is left open for the subclass; DrawAll closes it.
            batch.Begin(DrawMode);
        }

        internal void DrawAll(GameTime gameTime)
        {
            Draw(gameTime);
            // Closing here lets the shade and the child start their own batches, even when an
            // override began none.
            batch.EndIfBegun();
            if (ActiveChild != null)
            {
                if (ActiveChild.shade > 0)
                    game.DrawShade(ActiveChild.shade);
                // A fading child is drawn although it is still disabled.
                if (ActiveChild.Enabled || ActiveChild.fade == TransitionMode.FadingIn)
                    ActiveChild.DrawAll(gameTime);
            }
        }

        /// <summary>
        /// Draws each button as GetButtonState says: grey, highlighted, normal or not at all.
        /// </summary>
        public void DrawAllButtons()
        {
            for (int i = 0; i < DrawMode.Buttons.Count; i++)
            {
                GameButtonState state = GetButtonState(i);
                if (state == GameButtonState.ClickableInvisible || state == GameButtonState.NonClickableInvisible)
                    continue;
                bool grey = state == GameButtonState.ClickableGrey || state == GameButtonState.NonClickableGrey;
                bool highlighted = state == GameButtonState.ClickableHighlighted || state == GameButtonState.NonClickableHighlighted;
                // Grey wins over highlighted, and hover brightens only clickable buttons.
                Color color = grey ? Color.Gray : highlighted || buttonHover[i] && state < GameButtonState.NonClickableNormal ? new Color(255, 255, 200) : Color.White;
                GameButton b = DrawMode.Buttons[i];
                Texture2D tex = AssetHelper.GetTexture(b.ButtonTex);
                // With the origin at the texture's centre, Center stays the button's middle at any
                // scale.
                batch.Draw(tex, b.Center, null, color, 0, new Vector2(tex.Width, tex.Height) / 2, b.Scale, SpriteEffects.None, 0);
                if (b.Text != null)
                {
                    Vector2 size = new Vector2(tex.Width, tex.Height) * b.Scale;
                    batch.DrawWrappedString(b.Text, TextRect(b.Center, size), FontMode.Center, VerticalAlign.Center, grey ? Color.Gray : Color.White, false,
                        AssetHelper.GetBMFont(b.Font ?? GameButton.DEFAULT_FONT));
                }
            }
        }

        private static Rectangle TextRect(Vector2 center, Vector2 size)
        {
            // The scaled button inset by 8 units left and right and 4 top and bottom; e.g. centre
            // (100,50) with size 200×80 gives a 184×72 rectangle at (8,14).
            return new Rectangle((int)(center.X - size.X / 2 + 8), (int)(center.Y - size.Y / 2 + 4), (int)size.X - 16, (int)size.Y - 8);
        }
    }
}
