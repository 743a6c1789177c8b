/*
 * Hosts named top-level components and shows one at a time. StartTransition records the target,
 * and each Update advances UpdateTransition: the screen darkens over TRANSITION_SECONDS, the old
 * component is hidden, the new one is shown, and the screen lightens before the new one is
 * enabled. Draw paints the background, the current component and then the shade at
 * transitionAlpha. Update also samples touch, mouse and back-button input once per frame into
 * Touches and Pointer for components to read, refits components when the viewport size changes,
 * and runs one queued load step per frame outside transitions, marking AssetHelper loaded after
 * the last.
 */
using System.Collections.Generic;
using System.Runtime.Serialization.Json;
using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;
using Microsoft.Xna.Framework.Audio;
using Microsoft.Xna.Framework.Content;
using Microsoft.Xna.Framework.Input;
using Microsoft.Xna.Framework.Input.Touch;

using Newtonsoft.Json.Linq;

namespace Salad
{
    public delegate void AssetLoad(SaladGame game, ContentManager content);

    public enum FontMode {LeftJustify, RightJustify, Center}

    /// <summary>
    /// The game: top-level components registered by name, one of them shown at a time with a fade
    /// between them, a shared background, load steps run behind the loading screen, resource
    /// strings and score managers.
    /// </summary>
    public class SaladGame : Game
    {
        /// <summary>
        /// Colour of names and numbers.
        /// </summary>
        public static Color ACCENT_COLOR = new Color(255, 236, 140);

        /// <summary>
        /// Each half of a switch lasts this long; at 60 frames per second a frame moves alpha by
        /// 0.0167 / 0.25 ≈ 0.067, so a half takes about 15 frames.
        /// </summary>
        private const float TRANSITION_SECONDS = 0.25f;

        internal SaladSpriteBatch batch;
        private readonly Dictionary<string, SaladGameComponent> components = new Dictionary<string, SaladGameComponent>();
        private readonly List<AssetLoad> loadSteps = new List<AssetLoad>();
        private readonly Dictionary<string, ScoreManager> scoreManagers = new Dictionary<string, ScoreManager>();
        /// <summary>
        /// current is the shown component and is null between the end of fade-out and the start of
        /// fade-in; next is the target, moved into current at StartFadingIn.
        /// </summary>
        private SaladGameComponent current, next;
        private TransitionMode transition = TransitionMode.None;
        /// <summary>
        /// Shade over the whole screen, 0 clear to 1 black; Draw paints it whenever it is above 0.
        /// </summary>
        private float transitionAlpha;
        private string backgroundImage;
        private Texture2D pixel;
        private Point screenSize;
        /// <summary>
        /// Back button state of the previous frame, so a held press triggers OnBackButton once.
        /// </summary>
        private bool backDown;

        public SaladGame()
        {
            // screenSize starts at this 1280×768 request until Update reads the real viewport.
            GraphicsDeviceManager graphics = new GraphicsDeviceManager(this) { PreferredBackBufferWidth = 1280, PreferredBackBufferHeight = 768 };
            IsMouseVisible = true;
            screenSize = new Point(graphics.PreferredBackBufferWidth, graphics.PreferredBackBufferHeight);
        }

        /// <summary>
        /// The top-level component registered under the name, or null; setting registers and
        /// initializes one.
        /// </summary>
        public SaladGameComponent this[string name]
        {
            get { SaladGameComponent c; return components.TryGetValue(name, out c) ? c : null; }
            set
            {
                // Setting a name that is already registered overwrites the old entry without
                // hiding it, and Initialize runs on every set.
                components[name] = value;
                value.Initialize();
            }
        }

        /// <summary>
        /// Load steps run one per frame, in order, behind whichever component is shown.
        /// </summary>
        public void AddLoadStep(AssetLoad step)
        {
            loadSteps.Add(step);
        }

        public bool IsTransitioning { get { return transition != TransitionMode.None; } }

        /// <summary>
        /// Fades the shown component out and the one registered under name in.
        /// </summary>
        public void StartTransition(string name)
        {
            next = this[name];
            if (current != null)
            {
                // Disabling at once stops input during the fade-out, while the component stays
                // visible until the screen is fully dark.
                current.Enabled = false;
                transition = TransitionMode.StartFadingOut;
            }
            else
                transition = TransitionMode.StartFadingIn;
        }

        public void SetBackgroundImage(string texture)
        {
            backgroundImage = texture;
        }

        public string GetResourceString(string key)
        {
            return Backgammon.Resources.AppResources.ResourceManager.GetString(key, Backgammon.Resources.AppResources.Culture);
        }

        public ScoreManager GetScoreManager(string id)
        {
            ScoreManager m;
            // Managers are created on first request and cached, so one id always returns the same
            // instance.
            if (!scoreManagers.TryGetValue(id, out m))
                scoreManagers[id] = m = new ScoreManager(id);
            return m;
        }

        protected override void LoadContent()
        {
            base.LoadContent();
            // AssetHelper gets the device here, before Update runs any load step.
            AssetHelper.Device = GraphicsDevice;
            batch = new SaladSpriteBatch(GraphicsDevice);
            // A 1×1 white texture that DrawShade stretches and tints to darken the screen.
            pixel = new Texture2D(GraphicsDevice, 1, 1);
            pixel.SetData(new[] { Color.White });
        }

        /// <summary>
        /// This frame's touches; on the desktop the left mouse button is one touch.
        /// </summary>
        protected virtual TouchCollection ReadTouches()
        {
            TouchCollection touches = TouchPanel.GetState();
            // Real touches take priority; the mouse is read only when the panel reports none.
            if (touches.Count > 0)
                return touches;
            MouseState mouse = Mouse.GetState();
            // mouseDown still holds last frame's button: Pressed on the first down frame, Moved
            // while held, Released on the first up frame, and no touch while up.
            TouchLocationState state = mouse.LeftButton == ButtonState.Pressed
                ? (mouseDown ? TouchLocationState.Moved : TouchLocationState.Pressed)
                : (mouseDown ? TouchLocationState.Released : TouchLocationState.Invalid);
            mouseDown = mouse.LeftButton == ButtonState.Pressed;
            if (state == TouchLocationState.Invalid)
                return new TouchCollection();
            // The mouse touch always uses id 0.
            return new TouchCollection(new[] { new TouchLocation(0, state, new Vector2(mouse.X, mouse.Y)) });
        }
        private bool mouseDown;

        /// <summary>
        /// The pointer position for hovering, or null when there is none.
        /// </summary>
        protected virtual Vector2? ReadPointer()
        {
            MouseState mouse = Mouse.GetState();
            return new Vector2(mouse.X, mouse.Y);
        }

        protected virtual bool ReadBackButton()
        {
            // Escape on the keyboard or Back on the first game pad both count.
            return Keyboard.GetState().IsKeyDown(Keys.Escape) || GamePad.GetState(PlayerIndex.One).Buttons.Back == ButtonState.Pressed;
        }

        internal TouchCollection Touches { get; private set; }
        internal Vector2? Pointer { get; private set; }

        protected override void Update(GameTime gameTime)
        {
            base.Update(gameTime);
            if (GraphicsDevice != null)
            {
                Point size = new Point(GraphicsDevice.Viewport.Width, GraphicsDevice.Viewport.Height);
                if (size != screenSize)
                {
                    screenSize = size;
                    // Resize recurses into each component's children, refitting their DrawModes to
                    // the new size.
                    foreach (var c in components.Values)
                        c.Resize();
                }
            }
            // Sampling once here means every component reads the same input for the frame.
            Touches = ReadTouches();
            Pointer = ReadPointer();
            bool back = ReadBackButton();
            // Only the frame the button goes down counts, and only the innermost open dialog (Top)
            // gets it; presses during a switch are dropped.
            if (back && !backDown && current != null && !IsTransitioning)
                current.Top.OnBackButton();
            backDown = back;

            // The transition advances first, so the frame a fade-in ends the component is enabled
            // and also updated.
            UpdateTransition(gameTime);
            if (current != null && current.Enabled)
                current.Update(gameTime);
            // One step per frame keeps frames short, and steps wait while a switch is fading.
            if (loadSteps.Count > 0 && !IsTransitioning)
            {
                AssetLoad step = loadSteps[0];
                loadSteps.RemoveAt(0);
                step(this, Content);
                // Loaded is set only once the queue empties.
                if (loadSteps.Count == 0)
                    AssetHelper.Loaded = true;
            }
        }

        private void UpdateTransition(GameTime gameTime)
        {
            // This frame's share of one fade half, e.g. 0.016 s / 0.25 s = 0.064.
            float step = (float)gameTime.ElapsedGameTime.TotalSeconds / TRANSITION_SECONDS;
            switch (transition)
            {
                // The Start states spend one frame on setup, so fading begins the frame after
                // StartTransition.
                case TransitionMode.StartFadingOut:
                    transitionAlpha = 0;
                    transition = TransitionMode.FadingOut;
                    break;
                case TransitionMode.FadingOut:
                    transitionAlpha += step;
                    if (transitionAlpha >= 1)
                    {
                        // At full black the old component is hidden, which releases its demand
                        // assets, and current is cleared so Draw shows only the shade.
                        current.Visible = false;
                        current = null;
                        transition = TransitionMode.StartFadingIn;
                    }
                    break;
                case TransitionMode.StartFadingIn:
                    current = next;
                    // Becoming visible requests the new component's demand assets; it stays
                    // disabled until the fade-in ends.
                    current.Visible = true;
                    transitionAlpha = 1;
                    transition = TransitionMode.FadingIn;
                    break;
                case TransitionMode.FadingIn:
                    transitionAlpha -= step;
                    if (transitionAlpha <= 0)
                    {
                        // Clamped to 0 so Draw stops painting the shade.
                        transitionAlpha = 0;
                        transition = TransitionMode.None;
                        current.Enabled = true;
                    }
                    break;
            }
        }

        internal Point ScreenSize { get { return screenSize; } }

        protected override void Draw(GameTime gameTime)
        {
            // The order is: black clear, the stretched background, the current component with its
            // dialogs, then the transition shade over everything.
            GraphicsDevice.Clear(Color.Black);
            if (backgroundImage != null)
            {
                batch.Begin();
                batch.Draw(AssetHelper.GetTexture(backgroundImage), GraphicsDevice.Viewport.Bounds, Color.White);
                batch.End();
            }
            if (current != null)
                current.DrawAll(gameTime);
            if (transitionAlpha > 0)
                DrawShade(transitionAlpha);
            base.Draw(gameTime);
        }

        /// <summary>
        /// Darkens the whole screen: 0 leaves it, 1 makes it black.
        /// </summary>
        internal void DrawShade(float alpha)
        {
            batch.Begin();
            // Multiplying Color.Black by alpha scales its channels, so 0 draws nothing and 1 draws
            // solid black.
            batch.Draw(pixel, GraphicsDevice.Viewport.Bounds, Color.Black * alpha);
            batch.End();
        }
    }
}
