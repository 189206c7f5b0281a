/* Stand-in for the iNet32 driver: being written. */
