/*
 * Wraps a caller-supplied concurrent collection in a BlockingCollection. Producers add items
 * through AddTask, while StartReading blocks for each item and passes it to the given action; the
 * supplied collection decides the take order.
 */
using System;
using System.Collections.Concurrent;

namespace MonitoringLibrary.XAccess
{
    public class WorkQueue 
    {
        private BlockingCollection<object> _dataQueue;

        public bool IsQueueComplete
        {
            get { return _dataQueue.IsCompleted; }
        }

        public WorkQueue(IProducerConsumerCollection<object> workTaskCollection)
        {
            _dataQueue = new BlockingCollection<Object>(workTaskCollection);
        }

        public void AddTask(object workTask)
        {
            _dataQueue.Add(workTask);
        }

        /// <summary>
        /// workQueueに独自で定義したMethodを引数に入れて実行し続ける
        /// </summary>
        /// <param name="action"></param>
        public void StartReading(Action<object> action)
        {
            while (true)
            {
                try
                {
                    // Take blocks until an item arrives. Once adding is marked complete and the
                    // queue is empty, it throws InvalidOperationException, which ends the loop.
                    // The same exception thrown from the action also stops reading.
                    object completion = _dataQueue.Take();
                    action(completion);
                }
                catch (InvalidOperationException)
                {
                    break;
                }

            }
        }
    }
}
