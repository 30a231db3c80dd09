/*
 * Simple geometry holders for the Protel99 parser: a Line; a PloyLine that collects points and
 * keeps only its axis-aligned segments; and SoloTxt, a label with its position.
 */
using System.Collections;

namespace BasicProtel99API
{
    /// <summary>
    /// 原理图中一段直线（电气连线或模版线），起点(x1,y1)，终点(x2,y2)
    /// </summary>
    internal class Line
    {
        public int x1, y1, x2, y2;

        public Line(int x1, int y1, int x2, int y2)
        {
            this.x1 = x1; this.y1 = y1; this.x2 = x2; this.y2 = y2;
        }

        /// <summary>
        /// 水平线
        /// </summary>
        public bool isHorizontal { get { return y1 == y2; } }
    }

    /// <summary>
    /// 折线：依次加入的点，拆成其中的横竖线段
    /// </summary>
    internal class PloyLine
    {
        private ArrayList lstPoints = new ArrayList();
        /// <summary>
        /// getHVLines 得到的横竖线段（Line）
        /// </summary>
        public ArrayList lstLines = new ArrayList();

        public void addPoint(int x, int y)
        {
            lstPoints.Add(new int[] { x, y });
        }

        /// <summary>
        /// 把相邻两点连成线段，只留下水平和竖直的线段
        /// </summary>
        /// <returns>横竖线段的个数</returns>
        public int getHVLines()
        {
            // The list is cleared first, so repeated calls rebuild it rather than append to it.
            lstLines.Clear();
            for (int i = 1; i < lstPoints.Count; i++)
            {
                int[] a = (int[])lstPoints[i - 1], b = (int[])lstPoints[i];
                // Exactly one coordinate must match. A diagonal step, or a repeated point,
                // produces no segment.
                if ((a[0] == b[0]) != (a[1] == b[1]))
                {
                    lstLines.Add(new Line(a[0], a[1], b[0], b[1]));
                }
            }
            return lstLines.Count;
        }
    }

    /// <summary>
    /// 无连接的文本（Label）及其位置
    /// </summary>
    internal class SoloTxt
    {
        public int x;
        public int y;
        public string txt;
    }
}
