-- Depth of account {0} in the chart: 1 for a top-level account.
SELECT count(*) FROM relaciones WHERE hijo = {0}
