using System;
using System.Drawing;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Represents a collection of <see cref="Anchor"/> objects associated with the paragraph where the anchored items appear.
	/// </summary>
	/// <seealso cref="AnchoredPicture"/>
	/// <seealso cref="AnchoredShape"/>
	public class AnchorsCollection : CollectionBase<Anchor>
	{
		#region Constructor

		/// <summary>
		/// Items share the paragraph's document, so new pictures and shapes take their unit of
		/// measurement from that document.
		/// </summary>
		internal AnchorsCollection(Paragraph paragraph)
			: base(paragraph.Document)
		{
		}

		#endregion // Constructor

		#region Methods

		#region AddAnchoredPicture

		/// <summary>
		/// Adds an <see cref="AnchoredPicture"/> at the end of the collection.
		/// </summary>
		/// <param name="image"><see cref="Bitmap"/> from which to create an <see cref="AnchoredPicture"/>.</param>
		/// <returns>The added <see cref="AnchoredPicture"/> object.</returns>
		/// <seealso cref="InsertAnchoredPicture(int, AnchoredPicture)"/>
		/// <seealso cref="InsertAnchoredPicture(int, Image)"/>
		/// <seealso cref="AddAnchoredPicture(AnchoredPicture)"/>
		public AnchoredPicture AddAnchoredPicture(Image image)
		{
			// Checked here because the picture is built from the image before the collection sees
			// anything.
			if (image == null)
				throw new ArgumentNullException("image");

			// The picture gets the collection's unit provider, which is null when the paragraph
			// has no document.
			AnchoredPicture resultAnchoredPicture = new AnchoredPicture(this.UnitOfMeasurementProvider, image);
			// Add places the item last; the base collection rejects null and fires its change
			// hooks.
			this.Add(resultAnchoredPicture);

			return resultAnchoredPicture;
		}

		/// <summary>
		/// Adds an existing <see cref="AnchoredPicture"/> at the end of the collection.
		/// </summary>
		/// <param name="anchoredPicture">An existing <see cref="AnchoredPicture"/> to add.</param>
		/// <seealso cref="InsertAnchoredPicture(int, AnchoredPicture)"/>
		/// <seealso cref="InsertAnchoredPicture(int, Image)"/>
		/// <seealso cref="AddAnchoredPicture(Image)"/>
		public void AddAnchoredPicture(AnchoredPicture anchoredPicture)
		{
			// The exception names the picture argument.
			if (anchoredPicture == null)
				throw new ArgumentNullException("anchoredPicture");

			this.Add(anchoredPicture);
		}

		#endregion // AddAnchoredPicture

		#region InsertAnchoredPicture

		/// <summary>
		/// Inserts an <see cref="AnchoredPicture"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the anchored picture. If <paramref name="index"/> is less than 0, it will be reset to 0. If <paramref name="index"/> is greater than the <see cref="CollectionBase{T}.Count"/>, it will be reset to equal <see cref="CollectionBase{T}.Count"/>.</param>
		/// <param name="image"><see cref="Bitmap"/> from which to create an <see cref="AnchoredPicture"/>.</param>
		/// <returns>The inserted <see cref="AnchoredPicture"/> object.</returns>
		/// <seealso cref="AddAnchoredPicture(Image)"/>
		/// <seealso cref="AddAnchoredPicture(AnchoredPicture)"/>
		/// <seealso cref="InsertAnchoredPicture(int, AnchoredPicture)"/>
		public AnchoredPicture InsertAnchoredPicture(int index, Image image)
		{
			// Checked before construction, as in AddAnchoredPicture.
			if (image == null)
				throw new ArgumentNullException("image");

			AnchoredPicture resultAnchoredPicture = new AnchoredPicture(this.UnitOfMeasurementProvider, image);
			// Insert clamps the index: anything below zero or at or past Count appends at the end.
			this.Insert(index, resultAnchoredPicture);

			return resultAnchoredPicture;
		}

		/// <summary>
		/// Inserts an existing <see cref="AnchoredPicture"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the anchored picture. If <paramref name="index"/> is less than 0, it will be reset to 0. If <paramref name="index"/> is greater than the <see cref="CollectionBase{T}.Count"/>, it will be reset to equal <see cref="CollectionBase{T}.Count"/>.</param>
		/// <param name="anchoredPicture">An existing <see cref="AnchoredPicture"/> to insert.</param>
		/// <seealso cref="AddAnchoredPicture(Image)"/>
		/// <seealso cref="AddAnchoredPicture(AnchoredPicture)"/>
		/// <seealso cref="InsertAnchoredPicture(int, Image)"/>
		public void InsertAnchoredPicture(int index, AnchoredPicture anchoredPicture)
		{
			if (anchoredPicture == null)
				throw new ArgumentNullException("anchoredPicture");

			// The index is clamped by the base collection, so out-of-range values append instead
			// of throwing.
			this.Insert(index, anchoredPicture);
		}

		#endregion // InsertAnchoredPicture

		#region AddAnchoredShape

		/// <summary>
		/// Adds an <see cref="AnchoredShape"/> at the end of the collection.
		/// </summary>
		/// <param name="shapeType">The <see cref="ShapeType"/> of the <see cref="VmlShape"/> from which to create the <see cref="AnchoredShape"/>.</param>
		/// <returns>The added <see cref="AnchoredShape"/> object.</returns>
		/// <seealso cref="AddAnchoredShape(AnchoredShape)"/>
		/// <seealso cref="AddAnchoredShape(VmlShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, AnchoredShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, ShapeType)"/>
		public AnchoredShape AddAnchoredShape(ShapeType shapeType)
		{
			// No null check is needed because ShapeType is an enum value.
			AnchoredShape resultAnchoredShape = new AnchoredShape(shapeType, this.UnitOfMeasurementProvider);
			this.Add(resultAnchoredShape);

			return resultAnchoredShape;
		}

		/// <summary>
		/// Adds an <see cref="AnchoredShape"/> from an existing <see cref="VmlShape"/> to the end of the collection.
		/// </summary>
		/// <param name="shape">The <see cref="VmlShape"/> from which to create the <see cref="AnchoredShape"/>.</param>
		/// <returns>The added <see cref="AnchoredShape"/> object.</returns>
		/// <seealso cref="AddAnchoredShape(AnchoredShape)"/>
		/// <seealso cref="AddAnchoredShape(ShapeType)"/>
		/// <seealso cref="InsertAnchoredShape(int, AnchoredShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, VmlShape)"/>
		public AnchoredShape AddAnchoredShape(VmlShape shape)
		{
			// Checked before the shape is wrapped, so a null shape never reaches the AnchoredShape
			// constructor.
			if (shape == null)
				throw new ArgumentNullException("shape");

			AnchoredShape resultAnchoredShape = new AnchoredShape(shape, this.UnitOfMeasurementProvider);
			this.Add(resultAnchoredShape);

			return resultAnchoredShape;
		}

		/// <summary>
		/// Adds an existing <see cref="AnchoredShape"/> to the end of the collection.
		/// </summary>
		/// <param name="anchoredShape">The <see cref="AnchoredShape"/> to add.</param>
		/// <returns>The added <see cref="AnchoredShape"/> object.</returns>
		/// <seealso cref="AddAnchoredShape(ShapeType)"/>
		/// <seealso cref="AddAnchoredShape(VmlShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, AnchoredShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, ShapeType)"/>
		/// <seealso cref="InsertAnchoredShape(int, VmlShape)"/>
		public AnchoredShape AddAnchoredShape(AnchoredShape anchoredShape)
		{
			// Returns the same instance it was given, so calls can be chained.
			if (anchoredShape == null)
				throw new ArgumentNullException("anchoredShape");

			this.Add(anchoredShape);

			return anchoredShape;
		}

		#endregion // AddAnchoredShape

		#region InsertAnchoredShape

		/// <summary>
		/// Inserts an <see cref="AnchoredShape"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the anchored shape. If <paramref name="index"/> is less than 0, it will be reset to 0. If <paramref name="index"/> is greater than the <see cref="CollectionBase{T}.Count"/>, it will be reset to equal <see cref="CollectionBase{T}.Count"/>.</param>
		/// <param name="shapeType">The <see cref="ShapeType"/> of the <see cref="VmlShape"/> from which to create the <see cref="AnchoredShape"/>.</param>
		/// <returns>The inserted <see cref="AnchoredShape"/> object.</returns>
		/// <seealso cref="AddAnchoredShape(ShapeType)"/>
		/// <seealso cref="InsertAnchoredShape(int, AnchoredShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, VmlShape)"/>
		public AnchoredShape InsertAnchoredShape(int index, ShapeType shapeType)
		{
			AnchoredShape resultAnchoredShape = new AnchoredShape(shapeType, this.UnitOfMeasurementProvider);
			// Goes through the AnchoredShape overload so every insert shares one null check and
			// clamping path.
			this.InsertAnchoredShape(index, resultAnchoredShape);

			return resultAnchoredShape;
		}

		/// <summary>
		/// Inserts an <see cref="AnchoredShape"/> from an existing <see cref="VmlShape"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the anchored shape. If <paramref name="index"/> is less than 0, it will be reset to 0. If <paramref name="index"/> is greater than the <see cref="CollectionBase{T}.Count"/>, it will be reset to equal <see cref="CollectionBase{T}.Count"/>.</param>
		/// <param name="shape">The <see cref="VmlShape"/> from which to create the <see cref="AnchoredShape"/>.</param>
		/// <returns>The inserted <see cref="AnchoredShape"/> object.</returns>
		/// <seealso cref="AddAnchoredShape(VmlShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, AnchoredShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, ShapeType)"/>
		public AnchoredShape InsertAnchoredShape(int index, VmlShape shape)
		{
			if (shape == null)
				throw new ArgumentNullException("shape");

			AnchoredShape resultAnchoredShape = new AnchoredShape(shape, this.UnitOfMeasurementProvider);
			// Same path as the ShapeType overload after wrapping the shape.
			this.InsertAnchoredShape(index, resultAnchoredShape);

			return resultAnchoredShape;
		}

		/// <summary>
		/// Inserts an existing <see cref="AnchoredShape"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the anchored shape. If <paramref name="index"/> is less than 0, it will be reset to 0. If <paramref name="index"/> is greater than the <see cref="CollectionBase{T}.Count"/>, it will be reset to equal <see cref="CollectionBase{T}.Count"/>.</param>
		/// <param name="anchoredShape">The <see cref="AnchoredShape"/> to insert.</param>
		/// <seealso cref="AddAnchoredShape(AnchoredShape)"/>
		/// <seealso cref="InsertAnchoredShape(int, ShapeType)"/>
		/// <seealso cref="InsertAnchoredShape(int, VmlShape)"/>
		public void InsertAnchoredShape(int index, AnchoredShape anchoredShape)
		{
			if (anchoredShape == null)
				throw new ArgumentNullException("anchoredShape");

			// Out-of-range indexes are not rejected; the base collection turns them into an
			// append.
			this.Insert(index, anchoredShape);
		}

		#endregion // InsertAnchoredShape

		#endregion // Methods
	}
}
