-- The CALENDAR table of the forecast database (SQLite), which the forecast generators read to put each sale date in its
-- bucket: the day, the week (from Sunday), the month, the quarter and the year it falls in, each as a date and as a
-- julian yyyyddd number. Run it once on a new forecast database, e.g. sqlite3 forecast.db < ForecastCalendar.sqlite.sql
-- The generators read through one connection while they write through another: the database keeps a write-ahead log
-- so that neither waits on the other.
PRAGMA journal_mode=WAL;
CREATE TABLE CALENDAR (CALENDAR_DATE DATETIME, JULIAN_DATE INTEGER, WEEK_BEGIN_DT DATETIME, JUL_WEEK_BEGIN_DT INTEGER,
  FIRST_DAY_OF_MONTH DATETIME, JUL_FIRST_DAY_OF_MONTH INTEGER, FIRST_DAY_OF_QUARTER DATETIME, JUL_FIRST_DAY_OF_QUARTER INTEGER,
  FIRST_DAY_OF_YEAR DATETIME, JUL_FIRST_DAY_OF_YEAR INTEGER);
INSERT INTO CALENDAR
WITH RECURSIVE d(x) AS (SELECT '2000-01-01' UNION ALL SELECT date(x, '+1 day') FROM d WHERE x < '2040-12-31'),
b(x, w, m, q, y) AS (SELECT x, date(x, '-' || strftime('%w', x) || ' days'), date(x, 'start of month'),
  date(x, 'start of month', '-' || ((CAST(strftime('%m', x) AS INTEGER) - 1) % 3) || ' months'), date(x, 'start of year') FROM d)
SELECT x, CAST(strftime('%Y%j', x) AS INTEGER), w, CAST(strftime('%Y%j', w) AS INTEGER), m, CAST(strftime('%Y%j', m) AS INTEGER),
  q, CAST(strftime('%Y%j', q) AS INTEGER), y, CAST(strftime('%Y%j', y) AS INTEGER) FROM b;
CREATE INDEX CALENDAR_DATE_IDX ON CALENDAR(CALENDAR_DATE);
