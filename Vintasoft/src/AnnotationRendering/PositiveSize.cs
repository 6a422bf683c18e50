/*
 * Holds a width and height pair that the constructor accepts only when both are above zero,
 * throwing ArgumentOutOfRangeException for a zero or negative side.
 */
namespace AnnotationRendering
{
    internal struct PositiveSize
    {
        internal int Width;
        internal int Height;

        internal PositiveSize(int sizeX, int sizeY)
        {
            if (sizeX <= 0)
                throw new System.ArgumentOutOfRangeException(ResourceStrings.GetTextResource15());
            if (sizeY <= 0)
                throw new System.ArgumentOutOfRangeException(ResourceStrings.GetTextResource16());
            this.Width = sizeX;
            this.Height = sizeY;
        }
    }
}
