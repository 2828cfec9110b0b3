/*
 * Keeps a moving average of the most recent samples in a fixed ring buffer: each set overwrites
 * the oldest slot, and each get averages only the slots filled so far, returning 0 before any
 * sample.
 */
namespace Obdeno.SCMClient.Data
{
	public class Averager
	{
		private int sampleSize;
		private long[] samples;
		private int sampleCount;
		private int samplePointer;

		public Averager() : this(10)
		{
		}

		public Averager(int sampleSize)
		{
			samples = new long[sampleSize];
			this.sampleSize = sampleSize;
			sampleCount = 0;
			samplePointer = 0;
		}

		public long Value
		{
			get
			{
				if (sampleCount == 0)
				{
					return 0;
				}
				else
				{
					long total = 0;
					int counter = System.Math.Min(sampleCount, sampleSize);
					for (int i = 0; i < counter; i++)
					{
						total = total + samples[i];
					}
					return (int)(total / counter);
				}
			}
			set
			{
				// Example with size 3: setting 10, 20, 30 and then 40 leaves the buffer as 40, 20,
				// 30, so Value reads 30.
				samples[samplePointer] = value;
				samplePointer++;
				if (samplePointer > (sampleSize - 1))
				{
					samplePointer = 0;
				}
				if (sampleCount < sampleSize)
				{
					sampleCount++;
				}
			}
		}
	}
}
