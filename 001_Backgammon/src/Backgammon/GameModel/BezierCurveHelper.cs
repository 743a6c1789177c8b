using Microsoft.Xna.Framework;
using Microsoft.Xna.Framework.Graphics;

namespace Backgammon.GameModel
{
    /// <summary>
    /// Functions for calculating Bezier Curves.  In computer graphics, Bezier Cubic curves are used to define a smooth curve through a series of zero or more control points.
    /// http://vimeo.com/8775621 - a talk by the creator of cocos2d iphone explaining how he created the animation for rotating his raft (my goals with the dice roll is the same, he animates his rotation using a bezier curve and I animate my dice roll with a bezier curve across time and rotations)
    /// The result depends on the definitions of the four control points
    /// </summary>
    public class BezierCurveHelper
    {
        /// <summary>
        /// Cubic Bezier in polynomial form: a*t^3 + b*t^2 + c*t + p0, with t expected in 0..1. At t
        /// = 0 the result is p0 and at t = 1 it is p3; p1 and p2 only shape the path.
        /// </summary>
        public static Vector2 GetPoint(float t, Vector2 p0, Vector2 p1, Vector2 p2, Vector2 p3)
        {
            // c = 3(p1 - p0), b = 3(p2 - p1) - c, a = p3 - p0 - c - b; for example p0 = 0, p1 = 1,
            // p2 = 2, p3 = 3 gives c = 3, b = 0, a = 0, a straight line.
            float cx = 3.0f * (p1.X - p0.X);
            float bx = 3.0f * (p2.X - p1.X) - cx;
            float ax = p3.X - p0.X - cx - bx;
            float cy = 3.0f * (p1.Y - p0.Y);
            float by = 3.0f * (p2.Y - p1.Y) - cy;
            float ay = p3.Y - p0.Y - cy - by;

            //calculate the point
            float tCubed = t * t * t;
            float tSquared = t * t;
            float x = (ax * tCubed) + (bx * tSquared) + (cx * t) + p0.X;
            float y = (ay * tCubed) + (by * tSquared) + (cy * t) + p0.Y;
            return new Vector2(x, y);
        }
    }
}
