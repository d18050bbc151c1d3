// Stands in for Microsoft.Xna.Framework.Vector2 (XNA/MonoGame), whose served package does not load on net48 under Mono.
namespace Microsoft.Xna.Framework
{
    public struct Vector2
    {
        public float X;
        public float Y;
        public Vector2(float x, float y) { X = x; Y = y; }
    }
}
