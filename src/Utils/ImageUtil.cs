/*
 * Scales an image stream so its longer side equals the given limit while keeping the aspect ratio,
 * then saves it as GIF or JPEG under the given directory.
 */
using System;
using System.IO;
using OWC;
using System.Web;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;

namespace Library.Utils
{
	/// <summary>
	///图片辅助类，用于上传图片缩放等
	/// </summary>
	public class ImageUtil
	{
		/// <summary>
		/// 直接保存图片流，phyDir为存储目录
		/// 创建缩略图
		/// </summary>
		/// <param name="myStream"></param>
		public static void SaveBreviaryImage(Stream myStream, string phyDir, string picName, string extName, int maxWidthOrHeight)
		{
			Image myImage=Image.FromStream(myStream, false);  //获取图片的宽度、高度
			double myWidth=Convert.ToDouble(myImage.Width);   //图片的宽度
			double myHeight=Convert.ToDouble(myImage.Height); //图片的高度
			double BreviaryWidth; //缩略图的宽度
			double BreviaryHeight;//缩略图的高度
			// Wide or square images fix the width: 800x600 with a limit of 160 gives 160x120. Tall
			// images fix the height. Images smaller than the limit get enlarged.
			if (myWidth >=myHeight)
			{
				BreviaryWidth=maxWidthOrHeight;
				BreviaryHeight=(myHeight*BreviaryWidth)/myWidth;
			}
			else
			{
				BreviaryHeight=maxWidthOrHeight;
				BreviaryWidth=(myWidth*BreviaryHeight)/myHeight; 
			}  
			// A very thin image can round a side down to 0, and the Bitmap constructor rejects
			// that.
			int newWidth=Convert.ToInt32(Math.Round(BreviaryWidth,0));        //缩略图的实际宽度
			int newHeight=Convert.ToInt32(Math.Round(BreviaryHeight,0));      //缩略图的实际高度

			//下面开始绘制成图
			Image Breviarybitmap=new Bitmap(newWidth, newHeight);
			Graphics graph=Graphics.FromImage(Breviarybitmap);
			graph.InterpolationMode=InterpolationMode.HighQualityBicubic;
			graph.SmoothingMode=SmoothingMode.HighQuality;

			Rectangle Rectangle1=new Rectangle(0,0,newWidth,newHeight);
			Rectangle Rectangle2=new Rectangle(0,0,myImage.Width,myImage.Height);
			graph.DrawImage(myImage,Rectangle1,Rectangle2,GraphicsUnit.Pixel);//Rectangle1为目标区域，Rectangle2为源图像区域
			ImageFormat Imgformat;
			// The match ignores case, and any other extension is saved as JPEG. The path is plain
			// concatenation, so phyDir must end with a separator.
			if(extName.ToLower()==".gif")
				Imgformat=ImageFormat.Gif;
			else
				Imgformat=ImageFormat.Jpeg;
			Breviarybitmap.Save(phyDir+picName+ extName,Imgformat);
			Breviarybitmap.Dispose();
			graph.Dispose();
			myImage.Dispose();
		}
	}
}
